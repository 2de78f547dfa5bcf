' Lets the user filter financial receipts, pick some in a grid and print the picked ones as one
' collective receipt report. Load checks access rights, aligns the grid headers and sets the
' icons, and Shown normalises the value boxes. The search key, or the search button through
' SendKeys, runs Carrega_Grid. Carrega_Grid builds a WHERE clause from the main form's period
' label and this form's filters, refills Ds_Recibos and binds it through Bs_Recibos to the grid
' and the navigator. Rows marked in the X_GERAR column become a report selection formula that
' Relatorio stores in Variaveis before it opens the print settings and the report.
Imports System.Data.OleDb
Imports ADODB

Public Class frm_Financeiro_Recibos_Impressao_Coletiva
    ''' <summary>
    ''' Recordset handed to Get_Permissao_Usuario during Load, which receives it together with this
    ''' form.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Holds a single table named "DBO.SEL_FINANCEIRO_RECIBO", cleared and refilled on each search;
    ''' the same name is used again when binding.
    ''' </summary>
    Dim Ds_Recibos As New DataSet
    ''' <summary>
    ''' Shared by the grid and the navigator bar, so both follow the same current row after each
    ''' search.
    ''' </summary>
    Dim Bs_Recibos As New BindingSource
    Dim Dt_Adapter As OleDbDataAdapter
    Dim Linha_Atual As Integer

    ''' <summary>
    ''' Icons come from the main form's shared image list by fixed position, so each index must
    ''' match that list's order. A missing index raises an exception, which ends the method early
    ''' and leaves the remaining buttons without icons.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.nav_Bar.ImageList = frm_Principal.img_Menus

            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Gerar_Boletos.Image = frm_Principal.img_Menus.Images(20)
            Me.btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            Me.btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
            Me.btn_Detalhamento.Image = frm_Principal.img_Menus.Images(78)


        Catch Ex As Exception
            ' Every handler in the form follows this pattern: exceptions are reported to
            ' Trata_Erros with the message, the failing method's name and the form name, and are
            ' not propagated to the caller.
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up this form's permission row for the current user and marks the window title
    ''' read-only when the user lacks all three rights.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Ssql As String
            ' The filter key is the form's own Name plus the global user code, so renaming the
            ' form changes which permission row is found.
            Ssql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, TbPermissoes, Ssql)
            Ssql = String.Empty

            ' Only when insert, delete and alter are all False does the title change; any single
            ' granted right keeps the normal title.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' Builds the search condition step by step from the filters, then reloads the receipt table
    ''' and rebinds it. Each filter is added only when its input is usable, so blank fields simply
    ''' widen the search.
    ''' </summary>
    Private Sub Carrega_Grid()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Dados."
            Application.DoEvents()

            Dim ssql As String = ""
            ' Base condition always present, so receipts with zero or negative code or value never
            ' appear, whatever the other filters say.
            ssql = "(CD_RECIBO > 0) AND (VL_RECIBO > 0)"

            ' The main form's period label is read as two 10-character dates: characters 1 to 10,
            ' and the text starting at character 14. Both pieces must pass IsDate before either is
            ' used, so a malformed label adds no period filter at all.
            If IsDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)) And IsDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)) Then
                ' Dates are rewritten in year-month-day order before being sent, so the server
                ' reads them the same way whatever the client's regional date format is.
                ssql = ssql & " AND (DT_RECIBO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd") & "', 102))"
            End If

            ' Both dates are tested before they are converted, so a final date without a start
            ' date applies no date filter. The Validating handlers
            ' copy the start date into the final one and clear the final one when the start is
            ' blanked, so an empty start normally means no date filter.
            If IsDate(txt_DtInicial_Emissao.Text) And IsDate(txt_DtFinal_Emissao.Text) Then
                ' This range is ANDed with the period range above, so when both are present only
                ' receipts inside both intervals are returned.
                ssql = ssql & " AND (DT_RECIBO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial_Emissao.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal_Emissao.Text), "yyyy-MM-dd") & "', 102))"
            End If

            ' A final value of zero means no value filter. CDbl needs a number here, which
            ' Formata_Campos guarantees by turning non-numeric text into 0.
            If CDbl(txt_VlFinal.Text) > 0 Then
                ' CDbl turned back into text uses the current culture, so a comma decimal
                ' separator is swapped for a dot for SQL. Example with comma culture: start
                ' "10,00" and final "250,50" give "VL_RECIBO BETWEEN 10 AND 250.5".
                ssql = ssql & " AND (VL_RECIBO BETWEEN " & Replace(CDbl(txt_VlInicial.Text), ",", ".") & " AND " & Replace(CDbl(txt_VlFinal.Text), ",", ".") & ")"
            End If

            If IsNumeric(txt_Filial.Text) Then
                ' Text is passed through CLng before being concatenated, so "012" becomes
                ' "CD_FILIAL = 12".
                ssql = ssql & " AND (CD_FILIAL = " & CLng(txt_Filial.Text).ToString() & ")"
            End If

            If IsNumeric(txt_Entidade.Text) Then
                ssql = ssql & " AND (CD_ENTIDADE = " & CLng(txt_Entidade.Text).ToString() & ")"
            End If

            ' The document range is applied only when the final number is filled and both ends are
            ' numeric; a start number with a blank final is ignored.
            If Trim(txt_NrDocumento_Final.Text) <> "" And IsNumeric(txt_NrDocumento_Inicial.Text) And IsNumeric(txt_NrDocumento_Final.Text) Then
                ssql = ssql & " AND (NR_DOCUMENTO BETWEEN " & CLng(txt_NrDocumento_Inicial.Text).ToString() & " AND " & CLng(txt_NrDocumento_Final.Text).ToString() & ")"
            End If

            ' Loading_Inicia and Loading_Fim bracket the fetch. If the fetch throws, the catch
            ' block skips Loading_Fim.
            Call Loading_Inicia(False)

            ' Clearing first keeps rows from an earlier search from mixing with the new result.
            Ds_Recibos.Clear()
            ' X_GERAR is selected as a constant 0, so every row starts unmarked and the grid has a
            ' column for the print selection that Relatorio reads.
            Call Set_Data_Pesquisa("SELECT CD_RECIBO, CD_USUARIO, CD_FILIAL, DS_FILIAL, CD_ENTIDADE, DS_ENTIDADE, NR_DOCUMENTO, VL_RECIBO, DT_RECIBO, 0 AS X_GERAR FROM DBO.SEL_FINANCEIRO_RECIBO WHERE (" & ssql & ")", Me.Ds_Recibos, "DBO.SEL_FINANCEIRO_RECIBO")

            Bs_Recibos.DataSource = Ds_Recibos
            ' The member name must be exactly the table name given to Set_Data_Pesquisa above, or
            ' Tables() returns nothing and binding fails.
            Bs_Recibos.DataMember = Ds_Recibos.Tables("DBO.SEL_FINANCEIRO_RECIBO").TableName
            nav_Bar.BindingSource = Bs_Recibos
            Me.dgv_Titulos.DataSource = Bs_Recibos

            Call Loading_Fim(False)

            Dim Ds_Forma As String
            Ds_Forma = String.Empty
            ssql = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The named columns must already exist in the grid's designed columns; otherwise an exception
    ''' stops the remaining alignments.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            Me.dgv_Titulos.Columns("CD_RECIBO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Titulos.Columns("CD_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Titulos.Columns("DT_RECIBO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Titulos.Columns("VL_RECIBO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Runs from Load before any search, so when Carrega_Grid binds data the grid keeps
            ' only its designed columns and adds none for the other fields.
            Me.dgv_Titulos.AutoGenerateColumns = False
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Normalises both value boxes: anything non-numeric, including blank, becomes 0, then both are
    ''' shown in the "Standard" style with two decimals and group separators. In an en-US culture,
    ''' 1234.5 shows as 1,234.50.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_VlInicial.Text) Then txt_VlInicial.Text = 0
            If Not IsNumeric(txt_VlFinal.Text) Then txt_VlFinal.Text = 0

            txt_VlInicial.Text = Format(txt_VlInicial.Text, "Standard")
            txt_VlFinal.Text = Format(txt_VlFinal.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Central key dispatcher. The search and exit buttons send these same keys through SendKeys,
    ''' so toolbar clicks and shortcuts end up here. Each action fires only when Shift is not held.
    ''' </summary>
    Private Sub frm_Financeiro_Recibos_Impressao_Coletiva_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            'Pesquisar Dados
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                Call Carrega_Grid()
            End If

            ' Opens table information for the named table and leaves at once, so the exit check
            ' below is not evaluated for this key.
            If e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "", "SRE_FINANCEIRO_BOLETOS_PARCELAS")
                Exit Sub
            End If

            'Fechar Janela
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Every key pressed on the form is passed, with the form, to Enter_Tab.
    ''' </summary>
    Private Sub frm_Financeiro_Recibos_Impressao_Coletiva_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            Call Enter_Tab(Me, e)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after Load. Formatting here puts numbers in the value boxes before the first search,
    ''' which Carrega_Grid's CDbl conversions depend on.
    ''' </summary>
    Private Sub frm_Financeiro_Recibos_Impressao_Coletiva_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            'Carrega Configuraões do Formulário
            Call Carrega_Configuracoes_Formulario(Me)

            'Formata Campos
            Call Formata_Campos()


        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Order of setup: permissions, toolbar tips, grid header alignment, icons, then saved form
    ''' configuration.
    ''' </summary>
    Private Sub frm_Financeiro_Recibos_Impressao_Coletiva_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Linha_Atual = 999

            'Verifica Permissões de Acesso
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            'Carrega as Dicas da Barra de Menu
            Call Dicas_BarraMenu(Me, nav_Bar)

            'Alinha Header do Grid
            Call Alinha_Header()

            'Carrega Imagens
            Call Carrega_Imagens()

            'Carrega Configuraões do Formulário
            Call Carrega_Configuracoes_Formulario(Me)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Focus handlers pair ComFocus, with a hint text, and SemFocus; the same pattern repeats for
    ''' every filter box below.
    ''' </summary>
    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, txt_Filial, "Código da Filial.")
    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial)
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' The typed key is replaced by the character code that NumerosP returns for it.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the same branch search as the lookup button.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Filial_Click(sender, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Checks a typed branch code against the current company's branches and shows its description.
    ''' When there is no match, the error icon is set and e.Cancel keeps focus in the box.
    ''' Non-numeric text, blank included, clears the description and the error, which Carrega_Grid
    ''' reads as no branch filter.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try

            ' Text equal to Variaveis.txt_DescCampo is left untouched, with no lookup and no
            ' change to the label or error.
            If txt_Filial.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim Tb_Filius As New ADODB.Recordset
                Dim Ssql As String

                With Tb_Filius
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Ssql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & CLng(txt_Filial.Text).ToString() & " AND CD_EMPRESA = " & Codigo_Empresa

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, Tb_Filius, Ssql)
                    Ssql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código")
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial)
                    End If
                    .Close()
                    ' The recordset is closed and released here because it is created fresh on
                    ' every validation.
                    Tb_Filius = Nothing
                End With

            Else
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            ' Stores this form's name in Variaveis.frm_Nome before opening the branch search form
            ' through Centra_Pesquisa.
            Variaveis.frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        Call ComFocus(Me, txt_Entidade, "Código da Entidade.")
    End Sub

    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(Me, txt_Entidade)
    End Sub

    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Entidade_Click(sender, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the branch check, but the lookup accepts only entities whose X_ATIVO is 1, so
    ''' an inactive entity code is rejected like an unknown one.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try
            If txt_Entidade.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                Dim Tb_Entidade As New ADODB.Recordset
                Dim Ssql As String

                With Tb_Entidade
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Ssql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (X_ATIVO = 1) AND CD_ENTIDADE = " & CLng(txt_Entidade.Text).ToString()

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, Tb_Entidade, Ssql)
                    Ssql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.")
                        e.Cancel = True
                    Else
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade)
                    End If
                    .Close()
                    Tb_Entidade = Nothing
                End With

            Else
                lbl_Entidade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Entidade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
        Try
            ' Records this form's name in Variaveis.frm_Nome, then opens the entity search form
            ' with "frm_Clientes" as its argument.
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_VlInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlInicial.GotFocus
        Try
            Call ComFocus(Me, txt_VlInicial, "Valor Inicial de Pesquisa.", 0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_VlInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlInicial.LostFocus
        Try
            Call SemFocus(Me, txt_VlInicial)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_VlInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlInicial.KeyPress
        ' NumerosD receives both the key code and the current text of the active control and
        ' returns the character to keep.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Copies the start value into the final one before formatting, so entering only a start value
    ''' searches that exact amount; for example, start 100 makes the range 100.00 to 100.00. The
    ''' final value can then be raised by hand.
    ''' </summary>
    Private Sub txt_VlInicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlInicial.Validating
        Try

            txt_VlFinal.Text = txt_VlInicial.Text
            Call Formata_Campos()

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_VlFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFinal.GotFocus
        Try
            Call ComFocus(Me, txt_VlFinal, "Valor Final de Pesquisa.", 0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_VlFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFinal.LostFocus
        Try
            Call SemFocus(Me, txt_VlFinal)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_VlFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlFinal.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Formats first, so both boxes hold numbers before CDbl compares them. A final value below the
    ''' start shows an error but leaves e.Cancel unset, so focus can still move.
    ''' </summary>
    Private Sub txt_VlFinal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlFinal.Validating
        Try
            Call Formata_Campos()

            If CDbl(txt_VlFinal.Text) < CDbl(txt_VlInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "Valor Final deve ser Maior que o Valor Inicial.")
            Else

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Sends the search key instead of calling Carrega_Grid directly, so the button and the
            ' shortcut share the form's KeyDown path.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Limpar.Click
        Try

            ' After Type_Cast runs on the form, Formata_Campos puts numeric text back into the
            ' value boxes, which the next search's CDbl calls need.
            Call Type_Cast(Me)
            Call Formata_Campos()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Gathers the receipt codes of marked rows into one formula that Centra_Relatorio reads from
    ''' Variaveis. With an empty grid it does nothing and shows no message.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If dgv_Titulos.RowCount > 0 Then

                ' Commits any pending cell edit, so a checkbox the user just clicked is included
                ' in the loop below.
                dgv_Titulos.EndEdit()
                Dim Cb As New OleDbCommandBuilder(Dt_Adapter)
                Dim RegistroAlterado As DataTable
                RegistroAlterado = Ds_Recibos.Tables(0).GetChanges

                Dim Existe_Titulo_Gerar As Boolean = False

                ' Reset before the loop so codes from an earlier print are never carried over.
                Variaveis.Ds_Formula_Relatorio = ""

                For I = 0 To dgv_Titulos.RowCount - 1
                    If Not IsDBNull(dgv_Titulos.Rows(I).Cells("X_GERAR").Value) Then
                        If dgv_Titulos.Rows(I).Cells("X_GERAR").Value = 1 Then

                            If Trim(Variaveis.Ds_Formula_Relatorio) = "" Then
                                ' The first code starts the formula and later ones are joined with
                                ' OR. Marking receipts 15 and 22 gives
                                ' "{SRE_FINANCEIRO_RECIBO.CD_RECIBO} = 15 OR
                                ' {SRE_FINANCEIRO_RECIBO.CD_RECIBO} = 22".
                                Variaveis.Ds_Formula_Relatorio = "{SRE_FINANCEIRO_RECIBO.CD_RECIBO} = " & dgv_Titulos.Rows(I).Cells("CD_RECIBO").Value
                            Else
                                Variaveis.Ds_Formula_Relatorio = Variaveis.Ds_Formula_Relatorio & " OR {SRE_FINANCEIRO_RECIBO.CD_RECIBO} = " & dgv_Titulos.Rows(I).Cells("CD_RECIBO").Value
                            End If

                            Existe_Titulo_Gerar = True

                        End If

                    End If
                Next

                If Existe_Titulo_Gerar = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
                    Application.DoEvents()

                    ' The caller's name is stored, then the print settings form opens, and only
                    ' after that does Centra_Relatorio open the report layout.
                    Variaveis.frm_Chamou = Me.Name
                    Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

                    Call Centra_Relatorio("rel_Financeiro_Recibo_Impressao_Coletiva.lay", "RECIBO.", "Emissão de Recibo")

                Else
                    ' Reached when the grid has rows but none is marked.
                    MsgBox("Nenhum Titulo a Imprimir.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If

            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Marks every row currently in the grid, which means only the rows returned by the last
    ''' search.
    ''' </summary>
    Private Sub btn_Todos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Todos.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Marcando Todos os Títulos."
            Application.DoEvents()

            For I = 0 To dgv_Titulos.RowCount - 1
                dgv_Titulos.Rows(I).Cells("X_GERAR").Value = 1
            Next

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Unmarks every grid row, setting X_GERAR back to the value each search starts with.
    ''' </summary>
    Private Sub btn_Nenhum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Nenhum.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Desmarcando Todos os Títulos."
            Application.DoEvents()

            For I = 0 To dgv_Titulos.RowCount - 1
                dgv_Titulos.Rows(I).Cells("X_GERAR").Value = 0
            Next

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtInicial_Emissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial_Emissao.GotFocus
        Call ComFocus(Me, txt_DtInicial_Emissao, "Data de Emissão Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_Emissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial_Emissao.LostFocus
        Call SemFocus(Me, txt_DtInicial_Emissao)
    End Sub

    Private Sub txt_DtInicial_Emissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial_Emissao.KeyPress
        ' Date boxes filter keys through Numeros, unlike the code boxes, which use NumerosP.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Non-blank text must be accepted by Format_Data, which also receives the box itself. On
    ''' failure, e.Cancel keeps focus here and the final date is not touched.
    ''' </summary>
    Private Sub txt_DtInicial_Emissao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial_Emissao.Validating
        Try
            If Trim(txt_DtInicial_Emissao.Text) <> "" Then
                If Not Format_Data(txt_DtInicial_Emissao, txt_DtInicial_Emissao.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If

                txt_DtFinal_Emissao.Text = txt_DtInicial_Emissao.Text
            Else
                txt_DtFinal_Emissao.Text = ""
            End If

            ' Reached only after a valid or blank start date, so any earlier errors on both date
            ' boxes are cleared together.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial_Emissao)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Emissao)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtFinal_Emissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal_Emissao.GotFocus
        Call ComFocus(Me, txt_DtFinal_Emissao, "Data de Emissão Final.", 0)
    End Sub

    Private Sub txt_DtFinal_Emissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal_Emissao.LostFocus
        Call SemFocus(Me, txt_DtFinal_Emissao)
    End Sub

    Private Sub txt_DtFinal_Emissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal_Emissao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A filled final date is checked by Format_Data and then compared with the start date. A final
    ''' date earlier than the start only shows an error and does not cancel.
    ''' </summary>
    Private Sub txt_DtFinal_Emissao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal_Emissao.Validating
        Try
            If Trim(txt_DtFinal_Emissao.Text) <> "" Then
                If Not Format_Data(txt_DtFinal_Emissao, txt_DtFinal_Emissao.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If

                If CDate(txt_DtFinal_Emissao.Text) < CDate(txt_DtInicial_Emissao.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Emissao, "A Data Final deve ser Maior que a Data Inicial.")
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial_Emissao)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Emissao)
                End If
            Else
                ' A blank final date takes the start date again, so a single start date still
                ' searches that one day; with a blank start, both stay blank.
                If Not IsDate(txt_DtFinal_Emissao.Text) Then
                    txt_DtFinal_Emissao.Text = txt_DtInicial_Emissao.Text
                End If
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to the btn_Gerar_Boletos button; printing itself happens in Relatorio.
    ''' </summary>
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Gerar_Boletos.Click
        Try
            Call Relatorio()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_NrDocumento_Inicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Inicial.GotFocus
        Call ComFocus(Me, txt_NrDocumento_Inicial, "Número do Documento Inicial.", 0)
    End Sub

    Private Sub txt_NrDocumento_Inicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Inicial.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Inicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Inicial.LostFocus
        Call SemFocus(Me, txt_NrDocumento_Inicial)
    End Sub

    ''' <summary>
    ''' Copies the start number into the final one, so a single number searches that exact document;
    ''' Carrega_Grid needs the final box filled to use the range at all.
    ''' </summary>
    Private Sub txt_NrDocumento_Inicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrDocumento_Inicial.Validating
        Try
            txt_NrDocumento_Final.Text = txt_NrDocumento_Inicial.Text
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Inicial)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Final)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_NrDocumento_Final_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Final.GotFocus
        Call ComFocus(Me, txt_NrDocumento_Final, "Número do Documento Final.", 0)
    End Sub

    Private Sub txt_NrDocumento_Final_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Final.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Final_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Final.LostFocus
        Call SemFocus(Me, txt_NrDocumento_Final)
    End Sub

    ''' <summary>
    ''' Opens the entity register for the current row. The code goes through
    ''' Variaveis.Codigo_Pesquisado, with frm_Nome set to "CHAMOU_CADASTRO". The row count and
    ''' IsNumeric checks skip empty grids and rows without an entity code.
    ''' </summary>
    Private Sub btn_AbrirCadastroDaEntidadeSelecionada_Click(sender As Object, e As EventArgs) Handles btn_AbrirCadastroDaEntidadeSelecionada.Click
        If Me.dgv_Titulos.RowCount > 0 Then
            If IsNumeric(dgv_Titulos.CurrentRow.Cells("CD_ENTIDADE").Value) Then
                Variaveis.Codigo_Pesquisado = dgv_Titulos.CurrentRow.Cells("CD_ENTIDADE").Value
                Variaveis.frm_Nome = "CHAMOU_CADASTRO"
                Call CentraMDIFilho(frm_Principal, frm_Clientes)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes only this form's name in Variaveis.frm_Chamou; the entity code check just decides
    ''' whether the credit analysis form opens.
    ''' </summary>
    Private Sub btn_Analise_Credito_Click(sender As Object, e As EventArgs) Handles btn_Analise_Credito.Click
        If Me.dgv_Titulos.RowCount > 0 Then
            If IsNumeric(dgv_Titulos.CurrentRow.Cells("CD_ENTIDADE").Value) Then
                Variaveis.frm_Chamou = Me.Name
                Call Centra_Detalhamento(frm_Analise_Credito)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same guard as above before opening the summary client history as an MDI child of the main
    ''' form.
    ''' </summary>
    Private Sub btn_HistoricoResumido_Cliente_Click(sender As Object, e As EventArgs) Handles btn_HistoricoResumido_Cliente.Click
        If Me.dgv_Titulos.RowCount > 0 Then
            If IsNumeric(dgv_Titulos.CurrentRow.Cells("CD_ENTIDADE").Value) Then
                Variaveis.frm_Chamou = Me.Name
                Call CentraMDIFilho(frm_Principal, frm_Historico_Clientes_Resumido)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same guard again before opening the full client history, also as an MDI child of the main
    ''' form.
    ''' </summary>
    Private Sub btn_Historico_Cliente_Click(sender As Object, e As EventArgs) Handles btn_Historico_Cliente.Click
        If Me.dgv_Titulos.RowCount > 0 Then
            If IsNumeric(dgv_Titulos.CurrentRow.Cells("CD_ENTIDADE").Value) Then
                Variaveis.frm_Chamou = Me.Name
                Call CentraMDIFilho(frm_Principal, frm_Historico_Clientes)
            End If
        End If
    End Sub
End Class
