' Lets the user enter an invoice series code and a price table code on this billing report form,
' and fills last-purchase and stock columns in the current user's TMP_FATURAMENTO rows. Each code
' box follows the same cycle: on focus and blur it calls ComFocus and SemFocus, keystrokes are
' filtered through Numeros, a search key or button opens a picker, and Validating checks the typed
' code. The series check queries the database through the shared connection CnBanco. The price
' table check goes through _tabelaPrecoServico. Before a picker opens, the shared frm_Nome is set
' to a name built from this form's name.
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.Estoque
Imports System.Reflection
Imports System.ComponentModel

Partial Public Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    Private Sub txt_Serie_NF_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Serie_NF.GotFocus
        Call ComFocus(Me, txt_Serie_NF, "Código da Série da NF.", 1)
    End Sub

    Private Sub txt_SerieNF_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Serie_NF.LostFocus
        Call SemFocus(Me, txt_Serie_NF, 1)
    End Sub

    Private Sub txt_Serie_NF_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Serie_NF.KeyPress
        ' The typed key is swapped for whatever character Numeros returns for its code, so the
        ' filtering rule lives entirely in Numeros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Serie_NF_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Serie_NF.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq runs the same search as clicking the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Serie_NF_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name _
                        , Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' An empty box is accepted: the label and error icon are cleared and the event is not
    ''' cancelled. Focus is held in the box only when a numeric code matches no active series.
    ''' </summary>
    Private Sub txt_Serie_NF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Serie_NF.Validating
        Dim cn As New ADODB.Recordset
        Try
            If txt_Serie_NF.Text = "" Then
                'provider erro!!!!
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_NF, "", ErrorIconAlignment.MiddleLeft)
                Me.lbl_Serie_NF.Text = ""
            Else
                ' Text equal to Variaveis.txt_DescCampo skips the lookup and leaves the label and
                ' icon unchanged.
                If txt_Serie_NF.Text = Variaveis.txt_DescCampo Then
                    Exit Sub
                Else
                    ' Non-numeric text is let through silently: the label is cleared and no error
                    ' is shown.
                    If IsNumeric(txt_Serie_NF.Text) Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série Nota Fiscal."
                        Application.DoEvents()

                        Dim strSql As String

                        With cn
                            .ActiveConnection = CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                            ' The code is formatted with the invariant culture so the SQL literal
                            ' never picks up a locale decimal comma. The query is limited to
                            ' active series of the current company and branch. Only DS_SERIE from
                            ' the selected columns is read below.
                            strSql = "SELECT CD_SINTEGRA, DS_SERIE, DS_ESPECIE_NF, X_DIGITACAO_RETROATIVA FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE " &
                                     "CD_SERIE = " & CDec(txt_Serie_NF.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " AND CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"

                            Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, cn, strSql)
                            strSql = String.Empty

                            ' No match sets the error icon and cancels validation, which keeps
                            ' focus in the box until the user corrects it.
                            If .RecordCount = 0 Then
                                'provider erro!!!!
                                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_NF, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)

                                e.Cancel = True
                            Else
                                Me.lbl_Serie_NF.Text = .Fields.Item("DS_SERIE").Value

                                'tira provider erro!!!!
                                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_NF, "", ErrorIconAlignment.MiddleLeft)
                            End If

                            .Close()
                            cn = Nothing
                        End With
                    Else
                        Me.lbl_Serie_NF.Text = ""
                        'tira provider erro!!!!
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_NF, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If

        Catch ex As Exception
            ' Closes the recordset if the failure happened after it was opened, then reports the
            ' error without cancelling validation.
            Fechar_Recordset(cn)
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name _
                        , Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Serie_NF_Click(sender As Object, e As System.EventArgs) Handles btn_Serie_NF.Click
        Try
            ' With this form's name, the first 19 characters are exactly "frm_Rel_Faturamento", so
            ' frm_Nome becomes "frm_Rel_Faturamento_Serie_NF".
            frm_Nome = Mid(Me.Name, 1, 19) & "_Serie_NF"
            Call Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name _
                        , Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Walks every TMP_FATURAMENTO row of the current user and writes last-purchase values and
    ''' available stock into the row's *_GERAL columns. The recordset is opened dynamic and
    ''' pessimistic so each row can be changed and saved in place.
    ''' </summary>
    Public Sub Gerar_Dados_Ultima_Compra_Estoque_Gerencial()
        Dim cn As New ADODB.Recordset
        Try
            Call Loading_Inicia(False)

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Informações Gerenciais."
            Application.DoEvents()

            Dim StrSql As String = String.Empty

            If cn.State = ADODB.ObjectStateEnum.adStateOpen Then cn.Close()
            cn.ActiveConnection = CnBanco
            cn.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            StrSql = "SELECT * FROM DBO.TMP_FATURAMENTO WHERE (CD_USUARIO = " & Codigo_Usuario & ")"

            cn.Open(StrSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            StrSql = String.Empty

            Dim Ds_Estoque As New DataSet
            Dim QtEstoque As String = "0"

            ' With no rows for this user, the loop is skipped and the recordset is simply closed.
            If cn.RecordCount > 0 Then
                While cn.EOF = False
                    Ds_Estoque = New DataSet
                    ' Last-purchase data is looked up per material, using the company and branch
                    ' typed on this form. Stock is summed from TBL_MATERIAIS_ESTOQUE for the same
                    ' material across all its rows.
                    Ds_Estoque = Get_Dados_Gerenciais_Compras_Faturamento(cn.Fields.Item("CD_MATERIAL").Value, Me.ed_Empresa.Text, Me.ed_Filial.Text)
                    QtEstoque = Sum_Campo_Tabela("NR_ESTOQUE_DISPONIVEL", "TBL_MATERIAIS_ESTOQUE", "CD_MATERIAL =" & cn.Fields.Item("CD_MATERIAL").Value)


                    ' A material with no last-purchase row is left untouched and not updated.
                    If Ds_Estoque.Tables.Count > 0 AndAlso Ds_Estoque.Tables(0).Rows.Count > 0 Then

                        ' Converted unit price and quantity are used only when both are above
                        ' zero. Otherwise the plain general values are copied instead.
                        If CDbl(Ds_Estoque.Tables(0).Rows(0).Item("NR_QUANTIDADE_CONVERTIDA_ULTIMA_COMPRA").ToString) > 0 And CDbl(Ds_Estoque.Tables(0).Rows(0).Item("VL_UNITARIO_CONVERTIDO_ULTIMA_COMPRA").ToString) > 0 Then

                            ' CDbl formats the number in the current culture, and Replace turns a
                            ' decimal comma into a dot. For example, 12.5 shown as "12,5" is
                            ' stored as "12.5".
                            cn.Fields.Item("VL_UNITARIO_ULTIMA_COMPRA_GERAL").Value = Replace(CDbl(Ds_Estoque.Tables(0).Rows(0).Item("VL_UNITARIO_CONVERTIDO_ULTIMA_COMPRA").ToString), ",", ".")
                            cn.Fields.Item("NR_QUANTIDADE_ULTIMA_COMPRA_GERAL").Value = Replace(CDbl(Ds_Estoque.Tables(0).Rows(0).Item("NR_QUANTIDADE_CONVERTIDA_ULTIMA_COMPRA").ToString), ",", ".")

                        Else
                            cn.Fields.Item("VL_UNITARIO_ULTIMA_COMPRA_GERAL").Value = Replace(CDbl(Ds_Estoque.Tables(0).Rows(0).Item("VL_UNITARIO_ULTIMA_COMPRA_GERAL").ToString), ",", ".")
                            cn.Fields.Item("NR_QUANTIDADE_ULTIMA_COMPRA_GERAL").Value = Replace(CDbl(Ds_Estoque.Tables(0).Rows(0).Item("NR_QUANTIDADE_ULTIMA_COMPRA_GERAL").ToString), ",", ".")
                        End If

                        cn.Fields.Item("VL_TOTAL_ULTIMA_COMPRA_GERAL").Value = Replace(CDbl(Ds_Estoque.Tables(0).Rows(0).Item("VL_TOTAL_ULTIMA_COMPRA_GERAL").ToString), ",", ".")
                        cn.Fields.Item("DT_ULTIMA_COMPRA_GERAL").Value = Ds_Estoque.Tables(0).Rows(0).Item("DT_ULTIMA_COMPRA_GERAL").ToString

                        ' Zero or negative stock is not written, so the column keeps whatever
                        ' value it already had.
                        If CDbl(QtEstoque) > 0 Then
                            cn.Fields.Item("NR_ESTOQUE_DISPONIVEL_GERAL").Value = Replace(CDbl(QtEstoque), ",", ".")
                        End If

                        ' Saves the edited row before moving on, so each material is persisted one
                        ' at a time.
                        cn.Update()
                    End If
                    cn.MoveNext()
                End While
            End If

            cn.Close()
            cn = Nothing

            Call Loading_Fim(False)

        Catch ex As Exception
            Fechar_Recordset(cn)
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name _
                        , Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the price table picker modally and hands it this form. frm_Nome becomes
    ''' "frm_Rel_Faturamento_Preco" by the same 19-character rule.
    ''' </summary>
    Private Sub btnTabelaPromocao_Click(sender As Object, e As System.EventArgs) Handles btnTabelaPreco.Click
        Try
            frm_Nome = Mid(Me.Name, 1, 19) & "_Preco"
            Dim frm As New frm_PesqTabela_Preco()
            frm.frmRelFaturamento = Me
            frm.WindowState = FormWindowState.Maximized
            frm.ShowDialog()


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name _
                        , Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same validation pattern as the series box, but the lookup goes through _tabelaPrecoServico
    ''' instead of SQL.
    ''' </summary>
    Private Sub txtTabelaPreco_Validating(sender As Object, e As CancelEventArgs) Handles txtTabelaPreco.Validating
        Try

            If txtTabelaPreco.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            ElseIf Not IsNumeric(txtTabelaPreco.Text) Then
                lblDescricaoTabelaPreco.Text = String.Empty
                Call Provider_Erro(frm_Principal.ErrorProvider, txtTabelaPreco, "", ErrorIconAlignment.MiddleLeft)
            Else
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grade Tributária."
                Application.DoEvents()

                ' IsNumeric can accept text that CInt cannot convert, such as a value beyond
                ' Integer range. In that case the exception is caught below and reported without
                ' cancelling.
                Dim tabPreco = _tabelaPrecoServico.ObterTabelaPreco(CInt(txtTabelaPreco.Text))
                ' No table for the code shows the error icon and cancels validation, which keeps
                ' focus in the box.
                If tabPreco Is Nothing Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtTabelaPreco, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lblDescricaoTabelaPreco.Text = tabPreco.DescricaoTabelaPreco
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtTabelaPreco, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name _
                        , Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same Numeros key filtering as the series box.
    ''' </summary>
    Private Sub txtTabelaPreco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTabelaPreco.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
End Class
