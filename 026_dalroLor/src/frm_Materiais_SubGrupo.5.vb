' Event handlers for the subgroup form's input fields. Code fields pass keystrokes through
' Numeros, and the text fields txt_NrONU, txt_NrClasse_Risco and txt_Grupo_Embarque pass them
' through Letras. Several fields route the Cd_Campo_Pesq key to their search button. On
' Validating, the lookup fields run a one-column ADO query through Abrir_RecordSet on CnBanco,
' then either fill the matching description label or flag the field through Provider_Erro and
' cancel the focus change. The search buttons write this form's name into the shared frm_Nome, and
' in one case frm_Chamou, before Centra_Pesquisa opens a search form. txt_Codigo_Validating
' instead loads an existing subgroup through Codigo_Pesquisado and Localizar.
Imports ADODB

Partial Public Class frm_Materiais_SubGrupo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the typed code in TBL_CME and shows its DS_CME in lbl_CME_FUF. A missing code marks
    ''' the field through Provider_Erro and sets e.Cancel, which in WinForms keeps focus in the
    ''' textbox until a found code, non-numeric text or txt_DescCampo is entered.
    ''' </summary>
    Private Sub txt_CME_FUF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CME_FUF.Validating
        Try
            ' Text equal to txt_DescCampo ends the handler before any query, leaving the label,
            ' the error marker and the status bar as they were.
            If txt_CME_FUF.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' IsNumeric guards the query because the text is concatenated unquoted into the WHERE
            ' clause; blank or non-numeric text takes the Else branch instead.
            If IsNumeric(txt_CME_FUF.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Estoque Fora UF."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread; this handler does not set the status text back afterwards.
                System.Windows.Forms.Application.DoEvents()

                Dim Rst As New ADODB.Recordset, strSQL As String
                With Rst
                    ' CnBanco is the connection shared by every recordset opened in this file.
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO report the real RecordCount, which the zero
                    ' test below relies on. A server-side forward-only cursor can report -1, and
                    ' an empty result would then fall into the Else branch.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' For a typed 12 the statement becomes SELECT DS_CME FROM DBO.TBL_CME WHERE
                    ' CD_CME = 12.
                    strSQL = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME_FUF.Text
                    ' Abrir_RecordSet receives the handler name and the form name along with Rst
                    ' and the statement. The State test in the Finally below covers a Rst that did
                    ' not end up open.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, Rst, strSQL)
                    strSQL = String.Empty


                    Try
                        ' Zero rows means the code is not in TBL_CME, so the error text goes on
                        ' the field and the Validating event is cancelled.
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_CME_FUF, "Nenhuma Natureza com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' Only the first row's DS_CME is read. A DBNull there would raise on
                            ' assignment to Text and reach the outer Catch after the Finally has
                            ' closed Rst.
                            lbl_CME_FUF.Text = .Fields("DS_CME").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_CME_FUF, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        End If
                    Finally
                        ' Closing in Finally releases the recordset even when reading the field
                        ' throws. The State test avoids calling Close on a recordset that never
                        ' opened.
                        If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                    End Try
                    ' Rst is closed in the Finally on every path; it is released here only on the
                    ' success path.
                    Rst = Nothing
                End With
            Else
                ' For non-numeric text the description is cleared and Provider_Erro is called with
                ' an empty message; e.Cancel is not set, so leaving the field is not blocked.
                lbl_CME_FUF.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME_FUF, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            ' The report carries the exception text plus the handler name from GetCurrentMethod,
            ' e.g. ending in Natureza do Evento: txt_CME_FUF_Validating. The Catch itself never
            ' sets e.Cancel.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every field in this form pairs GotFocus with ComFocus and LostFocus with SemFocus; only the
    ''' hint text and ComFocus's last argument vary between fields.
    ''' </summary>
    Private Sub txt_CME_DUF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CME_DUF.GotFocus
        ComFocus(Me, txt_CME_DUF, "Código da Natureza Dentro da UF.", 0)
    End Sub

    Private Sub txt_CME_DUF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CME_DUF.LostFocus
        SemFocus(Me, txt_CME_DUF, 1)
    End Sub

    Private Sub txt_CME_DUF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_CME_DUF.KeyDown
        Try
            ' The Cd_Campo_Pesq key runs the same handler as clicking btn_CME_DUF, passing the
            ' KeyEventArgs through as the click's EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_CME_DUF_Click(sender, e)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_DUF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME_DUF.KeyPress
        ' The typed character's Int32 code goes through Numeros, and the returned code replaces
        ' e.KeyChar, so Numeros alone decides what this field accepts. Convert.ToChar throws
        ' OverflowException for a returned value outside 0 to 65535.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same lookup as txt_CME_FUF_Validating, but for txt_CME_DUF. The description lands in
    ''' lbl_CME_DUF, and a missing code cancels validation of this field.
    ''' </summary>
    Private Sub txt_CME_DUF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CME_DUF.Validating
        Try
            If txt_CME_DUF.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_CME_DUF.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Estoque Dentro UF."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst As New ADODB.Recordset, strSQL As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' A typed 40 gives WHERE CD_CME = 40. Both CME fields query the same TBL_CME,
                    ' so a code accepted by one is accepted by the other.
                    strSQL = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME_DUF.Text


                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, Rst, strSQL)
                    strSQL = String.Empty

                    Try
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "Nenhuma Natureza com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_CME_DUF.Text = .Fields("DS_CME").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        End If
                    Finally
                        If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                    End Try
                    Rst = Nothing
                End With

            Else
                lbl_CME_DUF.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        ComFocus(Me, txt_Codigo, "Código do SubGrupo.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' Unlike the other lookups, this one loads a record rather than filling a label. An unknown or
    ''' non-numeric code raises no error marker and sets no e.Cancel, so the user can leave the
    ''' field with a code not found in TBL_MATERIAIS_SUBGRUPO.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Only numeric text is queried; other text skips straight to the Pronto. status line.
            If IsNumeric(txt_Codigo.Text) = True Then
                Dim rst As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                System.Windows.Forms.Application.DoEvents()

                Dim strSQL As String

                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' For a typed 7 the statement reads SELECT CD_SUBGRUPO FROM
                    ' DBO.TBL_MATERIAIS_SUBGRUPO WHERE (CD_SUBGRUPO = 7). Only whether a row
                    ' exists matters here.
                    strSQL = "SELECT CD_SUBGRUPO FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE " &
                             "(CD_SUBGRUPO = " & txt_Codigo.Text & ")"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, rst, strSQL)
                    strSQL = String.Empty

                    If .RecordCount > 0 Then
                        ' The found code is stored in the shared Codigo_Pesquisado before the
                        ' argument-less Localizar call; keep that order if either line changes.
                        Codigo_Pesquisado = .Fields("CD_SUBGRUPO").Value
                        Call Localizar()
                    End If
                    ' This Close sits outside any Finally, so an exception raised by Localizar
                    ' skips it and the Rst = Nothing line, and goes to the outer Catch.
                    .Close()
                    rst = Nothing
                End With
            End If

            ' The status returns to Pronto. whether or not a subgroup was found, but not when an
            ' exception is caught.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens frm_Materiais_SubGrupo_Regras_Venda only for a code already in TBL_MATERIAIS_SUBGRUPO.
    ''' For example, txt_Codigo 15 is counted with the condition CD_SUBGRUPO = 15, and a count of 0
    ''' or less returns without any message.
    ''' </summary>
    Private Sub btn_Regra_Venda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Regra_Venda.Click
        If IsNumeric(txt_Codigo.Text) = False Then
            Exit Sub
        End If

        If Busca_Count("TBL_MATERIAIS_SUBGRUPO", "CD_SUBGRUPO = " & txt_Codigo.Text) <= 0 Then
            Exit Sub
        End If

        Call Centra_Detalhamento(frm_Materiais_SubGrupo_Regras_Venda, 0)
    End Sub

    Private Sub txt_NrONU_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrONU.GotFocus
        ComFocus(Me, txt_NrONU, "Número da ONU.", 0)
    End Sub

    Private Sub txt_NrONU_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrONU.LostFocus
        SemFocus(Me, txt_NrONU, 1)
    End Sub

    Private Sub txt_NrONU_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrONU.KeyPress
        ' txt_NrONU, txt_NrClasse_Risco and txt_Grupo_Embarque all filter keys through Letras with
        ' False as the second argument, so their input rules match.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NrClasse_Risco_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrClasse_Risco.GotFocus
        ComFocus(Me, txt_NrClasse_Risco, "Número da Classe de Risco.", 0)
    End Sub
    Private Sub txt_NrClasse_Risco_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrClasse_Risco.LostFocus
        SemFocus(Me, txt_NrClasse_Risco, 1)
    End Sub

    Private Sub txt_NrClasse_Risco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrClasse_Risco.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Grupo_Embarque_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo_Embarque.GotFocus
        ComFocus(Me, txt_Grupo_Embarque, "Descrição do Grupo de Embarque.", 0)
    End Sub

    Private Sub txt_Grupo_Embarque_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo_Embarque.LostFocus
        SemFocus(Me, txt_Grupo_Embarque, 1)
    End Sub

    Private Sub txt_Grupo_Embarque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grupo_Embarque.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Conta_Ctb_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Ctb.GotFocus
        ComFocus(Me, txt_Conta_Ctb, "Código da Conta Contábil de Crédito para Vendas a Vista.", 0)
    End Sub

    Private Sub txt_Conta_Ctb_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Ctb.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Conta_Ctb_Click(sender, e)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Ctb_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Ctb.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Conta_Ctb_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Ctb.LostFocus
        SemFocus(Me, txt_Conta_Ctb, 1)
    End Sub

    ''' <summary>
    ''' Checks the typed account in TBL_CONTABIL_PLANO_CONTAS for the current company. It fills
    ''' lbl_Conta_Ctb, or marks the field and cancels validation, in the same way as the CME
    ''' lookups.
    ''' </summary>
    Private Sub txt_Conta_Ctb_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Ctb.Validating
        Try
            If txt_Conta_Ctb.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Conta_Ctb.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst As New ADODB.Recordset, strSQL As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Two extra filters apply: CD_EMPRESA must equal Codigo_Empresa and X_TIPO
                    ' must be 0, so an account present only for another company or with another
                    ' X_TIPO counts as not found. For code 311 and company 2 the WHERE reads
                    ' CD_CONTA = 311 AND CD_EMPRESA = 2 AND X_TIPO = 0.
                    strSQL = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_Ctb.Text &
                             " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_TIPO = 0 "


                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, Rst, strSQL)
                    strSQL = String.Empty

                    Try
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Ctb, "Nenhum Registro Encontrado com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Conta_Ctb.Text = .Fields("DS_CONTA").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Ctb, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        End If
                    Finally
                        If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                    End Try
                    Rst = Nothing

                End With
            Else
                lbl_Conta_Ctb.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Ctb, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets both frm_Chamou and frm_Nome to this form's plain name.
    ''' btn_Conta_Gerencial_Entrada_Click and btn_Centro_Custo_Venda_Click set only frm_Nome, each
    ''' with a suffix, and leave frm_Chamou as it was.
    ''' </summary>
    Private Sub btn_Conta_Ctb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Ctb.Click
        Try
            frm_Chamou = Me.Name
            frm_Nome = Me.Name
            ' Centra_Pesquisa gets an empty second argument here, whereas the cost-centre search
            ' passes frm_Centro_Custos.
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlMargem_Minima_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlMargem_Minima.GotFocus
        ComFocus(Me, txt_VlMargem_Minima, "Valor da Margem Mínima de Venda.", 0)
    End Sub

    Private Sub txt_VlMargem_Minima_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlMargem_Minima.LostFocus
        SemFocus(Me, txt_VlMargem_Minima, 1)
    End Sub

    Private Sub txt_VlMargem_Minima_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlMargem_Minima.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' No lookup and no e.Cancel here: after the txt_DescCampo check the handler only calls
    ''' Formata_Campos. Leaving the field therefore proceeds, and an exception from Formata_Campos
    ''' goes to Trata_Erros.
    ''' </summary>
    Private Sub txt_VlMargem_Minima_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlMargem_Minima.Validating
        Try
            If txt_VlMargem_Minima.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Gerencial_Entrada_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Gerencial_Entrada.GotFocus
        ' This field and txt_Conta_Gerencial_Saida pass 1 as ComFocus's last argument, while the
        ' other fields in this file pass 0.
        ComFocus(Me, txt_Conta_Gerencial_Entrada, "Código da Conta Gerencial.", 1)
    End Sub

    Private Sub txt_Conta_Gerencial_Entrada_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Gerencial_Entrada.LostFocus
        SemFocus(Me, txt_Conta_Gerencial_Entrada, 1)
    End Sub

    Private Sub txt_Conta_Gerencial_Entrada_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Gerencial_Entrada.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Conta_Gerencial_Entrada_Click(sender, e)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Despite its name, this handler is bound to txt_Conta_Gerencial_Entrada.KeyPress and applies
    ''' the same Numeros filter as the other code fields.
    ''' </summary>
    Private Sub txt_Conta_Credito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Gerencial_Entrada.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Looks up the code in TBL_CONTABIL_PLANO_CONTAS_GERENCIAL restricted to CD_EMPRESA =
    ''' Codigo_Empresa and fills lbl_Conta_Gerencial_Entrada. Unlike txt_Conta_Ctb_Validating, there
    ''' is no X_TIPO condition, so any row for the company is accepted.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_Entrada_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Gerencial_Entrada.Validating
        Try
            If txt_Conta_Gerencial_Entrada.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Conta_Gerencial_Entrada.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial Entrada."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst As New ADODB.Recordset, strSQL As String
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    strSQL = "SELECT DS_CONTA_GERENCIAL FROM DBO.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Entrada.Text &
                             " AND CD_EMPRESA = " & Codigo_Empresa

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, Rst, strSQL)
                    strSQL = String.Empty

                    Try
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Entrada, "Nenhum Registro com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Conta_Gerencial_Entrada.Text = .Fields("DS_CONTA_GERENCIAL").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Entrada, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        End If
                    Finally
                        If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                    End Try
                    Rst = Nothing
                End With
            Else
                lbl_Conta_Gerencial_Entrada.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Entrada, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Gerencial_Entrada_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Gerencial_Entrada.Click
        Try
            ' The _Entrada suffix makes frm_Nome differ from the plain name set by
            ' btn_Conta_Ctb_Click; a form named frm_Materiais_SubGrupo yields
            ' frm_Materiais_SubGrupo_Entrada.
            frm_Nome = Me.Name & "_Entrada"
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Centro_Custo_Venda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Centro_Custo_Venda.GotFocus
        ComFocus(Me, txt_Centro_Custo_Venda, "Código do Centro de Custos de Venda.", 0)
    End Sub

    Private Sub txt_Centro_Custo_Venda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Centro_Custo_Venda.LostFocus
        SemFocus(Me, txt_Centro_Custo_Venda, 1)
    End Sub

    Private Sub txt_Centro_Custo_Venda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Centro_Custo_Venda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Centro_Custo_Venda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Centro_Custo_Venda.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Centro_Custo_Venda_Click(sender, e)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the cost-centre code against SEL_CUSTOS_CENTRO_CUSTOS for the current company,
    ''' filling lbl_Centro_Custo_Venda or cancelling validation like the other lookups.
    ''' </summary>
    Private Sub txt_Centro_Custo_Venda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Centro_Custo_Venda.Validating
        Try
            If txt_Centro_Custo_Venda.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Centro_Custo_Venda.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst As New ADODB.Recordset, strSQL As String
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' X_ATIVO = 1 is also required, so a code present with any other X_ATIVO value
                    ' is rejected exactly like a missing one. A typed 8 for company 1 yields WHERE
                    ' CD_CENTRO_CUSTO = 8 AND CD_EMPRESA = 1 AND X_ATIVO = 1.
                    strSQL = "SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo_Venda.Text &
                             " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, Rst, strSQL)
                    strSQL = String.Empty

                    Try
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Venda, "Nenhum Registro com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Centro_Custo_Venda.Text = .Fields("DS_CENTRO_CUSTO").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Venda, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        End If
                    Finally
                        If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                    End Try
                    Rst = Nothing
                End With
            Else
                lbl_Centro_Custo_Venda.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Venda, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Centro_Custo_Venda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Centro_Custo_Venda.Click
        Try
            ' frm_Nome gets the _Venda suffix. This is the only Centra_Pesquisa call in this file
            ' with a non-empty second argument.
            frm_Nome = Me.Name & "_Venda"
            Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Gerencial_Saida_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles txt_Conta_Gerencial_Saida.GotFocus
        ComFocus(Me, txt_Conta_Gerencial_Saida, "Código da Conta Gerencial.", 1)
    End Sub

    Private Sub txt_Conta_Gerencial_Saida_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
       Handles txt_Conta_Gerencial_Saida.LostFocus
        SemFocus(Me, txt_Conta_Gerencial_Saida, 1)
    End Sub

    Private Sub txt_Conta_Gerencial_Saida_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Gerencial_Saida.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The Cd_Campo_Pesq key opens the search through btn_Conta_Gerencial_Saida_Click,
                ' in the same way as the Entrada field.
                btn_Conta_Gerencial_Saida_Click(sender, e)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Gerencial_Saida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Gerencial_Saida.KeyPress
        ' Same Numeros filter as txt_Conta_Gerencial_Entrada, whose KeyPress handler is the one
        ' named txt_Conta_Credito_KeyPress.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
