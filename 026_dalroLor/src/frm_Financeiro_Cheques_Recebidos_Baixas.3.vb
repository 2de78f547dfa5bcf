' Prepares this form on load and drives its filter fields: a branch code, an entity code, two date
' ranges (plain and "Bom Para"), a value range and a document-number range. Load reads the user
' and financial settings into fields of the class and sets Usa_Controle_Conta_Corrente from the
' account-access tables. Each text box follows the same cycle: GotFocus calls ComFocus with a
' hint, KeyPress passes every key through a filter function, LostFocus calls SemFocus, and
' Validating checks the entry and shows or clears an icon through Provider_Erro on
' frm_Principal.ErrorProvider. Validating an initial date or value fills the matching final box,
' so the final field is meant to be edited after the initial one. Handlers wrapped in Try send any
' exception to Trata_Erros instead of letting it propagate.
Imports ADODB
Imports dalroLor.Funcoes
Partial Public Class frm_Financeiro_Cheques_Recebidos_Baixas
    Inherits System.Windows.Forms.Form

#Region " Procedimentos Private "
    ''' <summary>
    ''' The shared setup helpers run first and the settings are read afterwards. Because every step
    ''' sits inside one Try, an exception in an early helper skips all later steps, including the
    ''' account-control check, and only reaches Trata_Erros.
    ''' </summary>
    Private Sub frm_Financeiro_Cheques_Recebidos_Baixas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            'Verificar permissões do usuário
            Get_Permissao_Usuario(TbPermissoes, Me)
            'Mostra Dicas Sobre a Barra de Menu
            Dicas_BarraMenu(Me, nav_Bar)
            'Alinha Header
            Alinha_Header()
            'Carrega Imagens
            Carrega_Imagens()
            'Carrega configurações de tamanho e posição da tela
            Carrega_Configuracoes_Formulario(Me)

            Dim Ds_Configuracoes As New DataSet
            Ds_Configuracoes = Get_Configuracoes_Usuario()
            ' The setting is read only when the query returned at least one table with at least
            ' one row, and only the first row is used; otherwise X_Baixa_Cheque keeps whatever
            ' value it had before Load.
            If Ds_Configuracoes.Tables.Count > 0 Then
                If Ds_Configuracoes.Tables(0).Rows.Count > 0 Then
                    ' ToString turns a database NULL (DBNull) into an empty string, so a NULL
                    ' column leaves the field blank rather than raising.
                    X_Baixa_Cheque = Ds_Configuracoes.Tables(0).Rows(0).Item("X_BAIXA_CHEQUE").ToString
                End If
            End If

            Dim Ds_Configuracao_Financeira As New DataSet
            Ds_Configuracao_Financeira = dalroLor.Funcoes.Get_Configuracoes_Financeiras()
            ' The same table-and-row guard protects the three financial settings. All three come
            ' from the first row and are stored as text through ToString.
            If Ds_Configuracao_Financeira.Tables.Count > 0 Then
                If Ds_Configuracao_Financeira.Tables(0).Rows.Count > 0 Then
                    X_Obriga_Conta_Corrente_Baixa_Cheque_Recebido = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("X_OBRIGATORIO_CONTA_CORRENTE_ENTRADA_BAIXA_CHEQUE_RECEBIDO").ToString
                    Nr_Metodo_Gerar_Transferencia = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("NR_METODO_GERAR_TRANSFERENCIA_BAIXA_CHEQUE").ToString
                    X_Exportar_OBS_CHQ_Recebido = Ds_Configuracao_Financeira.Tables(0).Rows(0).Item("X_EXPORTAR_REFERENTE_MOVIMENTACAO_CHQ_RECEBIDO").ToString
                End If
            End If


            ' The status text is set and DoEvents runs so the message is painted before the count
            ' query blocks. When Cod_Grupo_Usuario is numeric, access is checked through the group
            ' table by CD_GRUPO; otherwise it is checked through the per-user table by
            ' Codigo_Usuario.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Conta Corrente."
            Application.DoEvents()
            'Controle de Conta Corrente
            If IsNumeric(Cod_Grupo_Usuario) Then
                ' Any matching row switches the control on. For example, a group code of 5 with
                ' three rows in the group table gives a count of 3, which is above zero, so the
                ' flag becomes 1; a count of 0 sets it to 0.
                If Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE", "CD_GRUPO = " & Cod_Grupo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If
            Else
                If Busca_Count("TBL_USUARIOS_ACESSOS_CONTA_CORRENTE", "CD_CODUSUARIO = " & Codigo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If
            End If

        Catch ex As Exception
            ' The message carries the handler name taken through reflection, and Trata_Erros also
            ' receives Me.Name, so the report shows which form and which event failed.
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        Try
            ' The last argument to ComFocus is 1 for the two code boxes (branch and entity) and 0
            ' for every date, value and document box. SemFocus is called with 1 for all of them.
            ComFocus(Me, txt_Filial, "Código da Filial.", 1)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        Try
            SemFocus(Me, txt_Filial, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' The key code goes through NumerosP, and whatever character code it returns replaces the
        ' typed key, so the filter decides what reaches the box. The entity and document-number
        ' boxes use the same filter.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            'Chama a pesquisa
            If e.KeyCode = Cd_Campo_Pesq Then
                ' Pressing the key held in Cd_Campo_Pesq opens the branch lookup exactly as
                ' clicking btn_Filial would.
                btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            ' When the text equals txt_DescCampo, nothing is checked, and the label and error icon
            ' are left as they are.
            If txt_Filial.Text = txt_DescCampo Then Exit Sub
            'Pesquisa a Filial
            If IsNumeric(txt_Filial.Text) Then
                ' This branch runs only for numeric text. Anything else, including an empty box,
                ' takes the Else branch below, which clears the label and error and lets focus
                ' leave.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim Rst_Clientes As New ADODB.Recordset
                Dim Sql As String
                With Rst_Clientes
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The branch is matched by both CD_FILIAL and the current Codigo_Empresa, so a
                    ' code that exists only under another company counts as not found.
                    Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    ' Abrir_RecordSet receives this handler's name and the form name along with
                    ' the recordset. The client-side cursor set above lets ADO report an exact
                    ' RecordCount.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Clientes, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the branch box until a code that exists is
                        ' entered or the box no longer holds a number.
                        e.Cancel = True
                    Else
                        ' DS_FILIAL from the first matching row fills the label beside the box,
                        ' and the error icon is cleared.
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        'Libera o registro na função Provider_Erro()
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed on both outcomes, found and not found, before the
                    ' reference is dropped.
                    .Close()
                    Rst_Clientes = Nothing
                End With

            Else
                ' Non-numeric text leaves the branch unresolved: the old description is wiped so
                ' it cannot remain next to a different entry.
                lbl_Filial.Text = ""
                'Libera o registro na função Provider_Erro()
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            ' frm_Nome is set to this form's name before Centra_Pesquisa opens the branch lookup,
            ' so it holds this caller's name while the lookup is shown.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Entidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Entidade.GotFocus
        ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub
    Private Sub txt_Entidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Entidade.LostFocus
        SemFocus(Me, txt_Entidade, 1)
    End Sub
    Private Sub txt_Entidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Entidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            'Chama a pesquisa
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Entidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try
            ' This check mirrors the branch check, but the entity is matched by CD_ENTIDADE alone,
            ' with no company code in the condition.
            If txt_Entidade.Text = txt_DescCampo Then Exit Sub
            'Pesquisa a Entidade 
            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                Dim Rst_Clientes As New ADODB.Recordset
                Dim Sql As String
                With Rst_Clientes
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Clientes, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' A code with no row keeps focus in the entity box. A numeric code that
                        ' exists fills lbl_Entidade from DS_ENTIDADE.
                        e.Cancel = True
                    Else
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        'libera o registro
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Rst_Clientes = Nothing
                End With

            Else
                ' Non-numeric or empty text clears the entity description and any icon without
                ' blocking focus.
                lbl_Entidade.Text = ""
                'libera o registro
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Entidade_Click(sender As Object, e As EventArgs) Handles btn_Entidade.Click
        Try
            ' The entity lookup follows the same pattern as the branch lookup, passing
            ' "frm_Clientes" to Centra_Pesquisa after recording this form's name in frm_Nome.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_DtInicial_GotFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.GotFocus
        ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
    End Sub
    Private Sub txt_DtInicial_LostFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.LostFocus
        SemFocus(Me, txt_DtInicial, 1)
    End Sub
    Private Sub txt_DtInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        ' Date boxes filter keys with Numeros rather than NumerosP. The returned code replaces the
        ' typed key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtInicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating
        Try
            ' A non-empty initial date that Format_Data accepts is copied into the final box,
            ' overwriting any final date already typed; an empty initial date clears the final
            ' box. For example, entering a valid initial date after a later final date replaces
            ' the final date, leaving a one-day range.
            If Trim(txt_DtInicial.Text) <> "" Then
                ' When Format_Data rejects the text, the event is cancelled and the method returns
                ' before the icons are cleared, so focus stays in this box.
                If Not Format_Data(txt_DtInicial, txt_DtInicial.Text) Then
                    e.Cancel = True
                    Exit Sub
                Else
                    txt_DtFinal.Text = txt_DtInicial.Text
                End If
            Else
                txt_DtFinal.Text = ""
            End If

            ' This point is reached after an accepted date or an empty box. Both icons are cleared
            ' because the final box now equals the initial one or is empty.
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_DtFinal_GotFocus(sender As Object, e As EventArgs) Handles txt_DtFinal.GotFocus
        ComFocus(Me, txt_DtFinal, "Data Final.", 0)
    End Sub
    Private Sub txt_DtFinal_LostFocus(sender As Object, e As EventArgs) Handles txt_DtFinal.LostFocus
        SemFocus(Me, txt_DtFinal, 1)
    End Sub
    Private Sub txt_DtFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtFinal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating
        Try
            If Trim(txt_DtFinal.Text) <> "" Then
                If Not Format_Data(txt_DtFinal, txt_DtFinal.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
                ' The range check runs only when the initial box holds a date. A final date
                ' earlier than the initial one shows an icon but does not set e.Cancel, so focus
                ' can still leave; for instance, an initial 10/05 with a final 01/05 flags the
                ' final box while letting the user move on.
                If IsDate(txt_DtInicial.Text) AndAlso CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' IsDate is always False for blank text, so an emptied final box is refilled with
                ' the initial date text, which may itself be empty.
                If IsDate(txt_DtFinal.Text) = False Then
                    txt_DtFinal.Text = txt_DtInicial.Text
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_DtInicial_BomPara_GotFocus(sender As Object, e As EventArgs) Handles txt_DtInicial_BomPara.GotFocus
        ComFocus(Me, txt_DtInicial_BomPara, "Data Inicial Bom Para.", 0)
    End Sub
    Private Sub txt_DtInicial_BomPara_LostFocus(sender As Object, e As EventArgs) Handles txt_DtInicial_BomPara.LostFocus
        SemFocus(Me, txt_DtInicial_BomPara, 1)
    End Sub
    Private Sub txt_DtInicial_BomPara_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtInicial_BomPara.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtInicial_BomPara_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial_BomPara.Validating
        Try
            ' The "Bom Para" pair follows the same rules as the plain date pair: an accepted
            ' initial date is copied into the final box, and an empty one clears it. This range is
            ' handled independently of the other date range.
            If Trim(txt_DtInicial_BomPara.Text) <> "" Then
                ' A rejected date cancels the event before the icons are cleared, so focus stays
                ' in the box.
                If Not Format_Data(txt_DtInicial_BomPara, txt_DtInicial_BomPara.Text) Then
                    e.Cancel = True
                    Exit Sub
                Else
                    txt_DtFinal_BomPara.Text = txt_DtInicial_BomPara.Text
                End If
            Else
                txt_DtFinal_BomPara.Text = ""
            End If

            Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial_BomPara, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_BomPara, "", ErrorIconAlignment.MiddleLeft)


        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_DtFinal_BomPara_GotFocus(sender As Object, e As EventArgs) Handles txt_DtFinal_BomPara.GotFocus
        ComFocus(Me, txt_DtFinal_BomPara, "Data Final Bom Para.", 0)
    End Sub
    Private Sub txt_DtFinal_BomPara_LostFocus(sender As Object, e As EventArgs) Handles txt_DtFinal_BomPara.LostFocus
        SemFocus(Me, txt_DtFinal_BomPara, 1)
    End Sub
    Private Sub txt_DtFinal_BomPara_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtFinal_BomPara.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtFinal_BomPara_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal_BomPara.Validating
        Try
            If Trim(txt_DtFinal_BomPara.Text) <> "" Then
                If Not Format_Data(txt_DtFinal_BomPara, txt_DtFinal_BomPara.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If

                ' A final date earlier than the initial one is flagged but not cancelled, just as
                ' in the plain date range.
                If IsDate(txt_DtInicial_BomPara.Text) AndAlso CDate(txt_DtFinal_BomPara.Text) < CDate(txt_DtInicial_BomPara.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_BomPara, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial_BomPara, "", ErrorIconAlignment.MiddleLeft)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_BomPara, "", ErrorIconAlignment.MiddleLeft)
                End If

            Else
                ' A blank final box is refilled from the initial "Bom Para" date.
                If IsDate(txt_DtFinal_BomPara.Text) = False Then
                    txt_DtFinal_BomPara.Text = txt_DtInicial_BomPara.Text
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    Private Sub txt_VlInicial_GotFocus(sender As Object, e As EventArgs) Handles txt_VlInicial.GotFocus
        ComFocus(Me, txt_VlInicial, "Valor Inicial de Pesquisa.", 0)

    End Sub
    Private Sub txt_VlInicial_LostFocus(sender As Object, e As EventArgs) Handles txt_VlInicial.LostFocus
        SemFocus(Me, txt_VlInicial, 1)
    End Sub
    Private Sub txt_VlInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlInicial.KeyPress
        ' NumerosD receives both the key code and the current text of Me.ActiveControl, and its
        ' result replaces the typed key.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlInicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlInicial.Validating
        Try

            ' Every validation of the initial value copies it into the final box before
            ' formatting, so the range collapses to a single value until the final box is edited.
            ' This copy happens even when the initial box is empty.
            txt_VlFinal.Text = txt_VlInicial.Text
            'Chama formatação dos campos
            Formata_Campos()
            ' No check is made here that could fail, so clearing both icons after the copy never
            ' blocks focus.
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_VlFinal_GotFocus(sender As Object, e As EventArgs) Handles txt_VlFinal.GotFocus
        Try
            ComFocus(Me, txt_VlFinal, "Valor Final de Pesquisa.", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_VlFinal_LostFocus(sender As Object, e As EventArgs) Handles txt_VlFinal.LostFocus
        Try
            SemFocus(Me, txt_VlFinal, 1)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_VlFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlFinal.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlFinal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlFinal.Validating
        Try
            'Chama formatação dos campos
            Formata_Campos()

            ' CDbl compares the two entries as numbers, not as text: 9 and 10 compare as 9 < 10,
            ' where a string comparison would rank "9" after "10". A final value below the initial
            ' one only shows an icon and leaves e.Cancel False. If, after Formata_Campos, either
            ' text cannot be converted, CDbl raises an exception that goes to Trata_Erros and
            ' leaves the icons unchanged.
            If CDbl(txt_VlFinal.Text) < CDbl(txt_VlInicial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "Valor Final deve ser Maior que o Valor Inicial.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' The document-number boxes get only a hint, the NumerosP key filter and SemFocus. Unlike the
    ''' date and value ranges, no handler copies the initial number into the final box or compares
    ''' the two.
    ''' </summary>
    Private Sub txt_NrDocumento_Inicial_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento_Inicial.GotFocus
        ComFocus(Me, txt_NrDocumento_Inicial, "Número do Documento Inicial.", 0)
    End Sub
    Private Sub txt_NrDocumento_Inicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDocumento_Inicial.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_NrDocumento_Inicial_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento_Inicial.LostFocus
        SemFocus(Me, txt_NrDocumento_Inicial, 1)
    End Sub
    Private Sub txt_NrDocumento_Final_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento_Final.GotFocus
        ComFocus(Me, txt_NrDocumento_Final, "Número do Documento Final.", 0)
    End Sub
    Private Sub txt_NrDocumento_Final_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDocumento_Final.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_NrDocumento_Final_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento_Final.LostFocus
        SemFocus(Me, txt_NrDocumento_Final, 1)
    End Sub

#End Region

End Class
