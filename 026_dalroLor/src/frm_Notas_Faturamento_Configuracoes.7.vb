' Handles the code fields of the billing configuration form: each box filters keystrokes, marks
' focus, opens a search form on request and, on Validating, looks its code up to show a
' description beside it. The NF, NFS and contract series boxes, the contract nature box and the
' document type box all follow one path. A whole-number code from Long.TryParse goes into an ADODB
' query over CnBanco, scoped by the Variaveis codes, and a miss sets an ErrorProvider message and
' cancels validation. Search buttons and link labels hand context to other forms through shared
' variables, so frm_Nome (and Codigo_Pesquisado for links) must be set before Centra_Pesquisa or
' CentraMDIFilho runs. The currency box goes through BuscarDescricaoMoeda and a repository query
' instead, and its search button reads and resets the shared SelecionouRegistroPesquisa flag.
Imports Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial
Imports System.EventArgs
Imports System.ComponentModel
Imports System.Windows.Forms.LinkLabelLinkClickedEventArgs

Partial Public Class frm_Notas_Faturamento_Configuracoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pressing the key held in Cd_Campo_Pesq opens the series search exactly as the button would,
    ''' passing this event's sender and KeyEventArgs through as the click arguments.
    ''' </summary>
    Private Sub txt_Serie_Padrao_NF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Serie_Padrao_NF.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Serie_Padrao_NF_Click(sender, e)
            End If
        Catch ex As Exception
            ' Errors are not rethrown: the message plus this handler's name, taken through
            ' reflection, goes to Trata_Erros with the form name, and every handler here that has
            ' a Try follows the same pattern.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Runs when focus tries to leave the NF series box; setting e.Cancel below keeps focus in the
    ''' box until its code is found or its text is non-numeric.
    ''' </summary>
    Private Sub txt_Serie_Padrao_NF_Validating(ByVal sender As System.Object, ByVal e As CancelEventArgs) Handles txt_Serie_Padrao_NF.Validating
        Try
            ' When the box holds exactly txt_DescCampo the handler stops before any lookup,
            ' leaving the label and any error marker as they were.
            If txt_Serie_Padrao_NF.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Only text that parses as a whole number is looked up, and the parsed value goes into
            ' the query as a number. Any other text, including an empty box, clears the label and
            ' the error and lets focus leave.
            Dim codigoSerie As Long
            ' For example "12" and " 12 " both parse to 12, while "12a" or a number beyond Long's
            ' range fails and goes to the Else branch.
            If Long.TryParse(txt_Serie_Padrao_NF.Text, codigoSerie) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série Padrão NF."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                Application.DoEvents()
                Dim ObjSql As New ADODB.Recordset
                Dim Sql As String
                With ObjSql
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount report the real number of rows, which
                    ' the zero check below depends on; with a server-side cursor ADO can report -1
                    ' instead.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The parsed Long, not the raw text, is concatenated, so only digits and an
                    ' optional sign reach the WHERE clause; code 12 becomes CD_SERIE = 12 plus the
                    ' current Codigo_Filial, Codigo_Empresa and X_ATIVO = 1 conditions.
                    Sql = "SELECT DS_SERIE " & _
                          "FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS " & _
                          "WHERE CD_SERIE = " & codigoSerie & " " & _
                          "AND CD_FILIAL = " & Variaveis.Codigo_Filial & " " & _
                          "AND CD_EMPRESA = " & Variaveis.Codigo_Empresa & " " & _
                          "AND X_ATIVO = 1"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, ObjSql, Sql)
                    Sql = String.Empty
                    ' No row means the code is absent for this company and filial or its X_ATIVO
                    ' is not 1; the error text is shown and e.Cancel holds focus in the box.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NF, "Nenhum Registro com este Código.")
                        e.Cancel = True
                    Else
                        ' Only the first row's DS_SERIE is shown; if several rows matched, the
                        ' others are ignored.
                        lbl_Serie_Padrao_NF.Text = .Fields("DS_SERIE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NF, "")
                    End If
                    .Close()
                End With
                ObjSql = Nothing
            Else
                ' Non-numeric text clears the description and the error without cancelling, so
                ' focus can leave with the box in that state.
                lbl_Serie_Padrao_NF.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NF, "")
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Serie_Padrao_NF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Serie_Padrao_NF.Click
        Try
            ' The NF, NFS and contract series buttons all call Centra_Pesquisa with identical
            ' arguments, so the field suffix on frm_Nome is the only thing that tells them apart,
            ' and it must be set before that call.
            frm_Nome = Me.Name & "_Serie_Padrao_NF"
            Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Focus handlers pass the box and a hint text to ComFocus on entry and the box to SemFocus on
    ''' exit; the same pair repeats for the other code boxes below.
    ''' </summary>
    Private Sub txt_Serie_Padrao_Contratos_GotFocus(sender As Object, e As EventArgs) Handles txt_Serie_Padrao_Contratos.GotFocus

        ComFocus(Me, txt_Serie_Padrao_Contratos, "Código Série Padrão Contratos.")

    End Sub
    Private Sub txt_Serie_Padrao_Contratos_LostFocus(sender As Object, e As EventArgs) Handles txt_Serie_Padrao_Contratos.LostFocus

        SemFocus(Me, txt_Serie_Padrao_Contratos)

    End Sub
    Private Sub txt_Serie_Padrao_Contratos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Serie_Padrao_Contratos.KeyPress

        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' original one, so Numeros alone decides what reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Serie_Padrao_Contratos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Serie_Padrao_Contratos.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Serie_Padrao_Contratos_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as the NF series validator, querying the same series table with the same filial,
    ''' company and active filters but writing to lbl_Serie_Padrao_Contratos.
    ''' </summary>
    Private Sub txt_Serie_Padrao_Contratos_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Serie_Padrao_Contratos.Validating
        Try
            If txt_Serie_Padrao_Contratos.Text = txt_DescCampo Then
                Exit Sub
            End If

            Dim codigoSerie As Long
            If Long.TryParse(txt_Serie_Padrao_Contratos.Text, codigoSerie) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série Padrão Contratos."
                Application.DoEvents()
                Dim ObjSql As New ADODB.Recordset
                Dim Sql As String
                With ObjSql
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql = "SELECT DS_SERIE " & _
                          "FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS " & _
                          "WHERE CD_SERIE = " & codigoSerie & " " & _
                          "AND CD_FILIAL = " & Variaveis.Codigo_Filial & " " & _
                          "AND CD_EMPRESA = " & Variaveis.Codigo_Empresa & " " & _
                          "AND X_ATIVO = 1"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, ObjSql, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_Contratos, "Nenhum Registro com este Código.")
                        e.Cancel = True
                    Else
                        lbl_Serie_Padrao_Contratos.Text = .Fields("DS_SERIE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_Contratos, "")
                    End If
                    .Close()
                End With
                ObjSql = Nothing
            Else
                lbl_Serie_Padrao_Contratos.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_Contratos, "")
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Serie_Padrao_Contratos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Serie_Padrao_Contratos.Click
        Try
            ' The _Serie_Padrao_Contratos suffix is the only difference from the NF and NFS series
            ' buttons, which open the same search form.
            frm_Nome = Me.Name & "_Serie_Padrao_Contratos"
            Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_CME_Padrao_Contratos_GotFocus(sender As Object, e As EventArgs) Handles txt_CME_Padrao_Contratos.GotFocus

        ' Unlike the other boxes, ComFocus gets a fourth argument, 0, here.
        ComFocus(Me, txt_CME_Padrao_Contratos, "Código da Natureza Padrão de Contratos.", 0)

    End Sub
    Private Sub txt_CME_Padrao_Contratos_LostFocus(sender As Object, e As EventArgs) Handles txt_CME_Padrao_Contratos.LostFocus

        SemFocus(Me, txt_CME_Padrao_Contratos)

    End Sub
    Private Sub txt_CME_Padrao_Contratos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_CME_Padrao_Contratos.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_CME_Padrao_Contratos_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_CME_Padrao_Contratos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME_Padrao_Contratos.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    ''' <summary>
    ''' Looks the nature code up in TBL_CME filtered by company only; there is no filial or
    ''' active-flag condition, so any CME row of the current company is accepted.
    ''' </summary>
    Private Sub txt_CME_Padrao_Contratos_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_CME_Padrao_Contratos.Validating
        Try
            If txt_CME_Padrao_Contratos.Text = txt_DescCampo Then
                Exit Sub
            End If
            Dim codigoCme As Long
            If Long.TryParse(txt_CME_Padrao_Contratos.Text, codigoCme) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Padrão de Contratos."
                Application.DoEvents()
                Dim ObjSql As New ADODB.Recordset
                Dim Sql As String
                With ObjSql
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Code 5 produces WHERE (CD_CME = 5) AND (CD_EMPRESA = the current
                    ' Codigo_Empresa).
                    Sql = "SELECT DS_CME " & _
                          "FROM DBO.TBL_CME " & _
                          "WHERE (CD_CME = " & codigoCme & ") " & _
                          "AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, ObjSql, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Padrao_Contratos, "Nenhum Registro com este Código.")
                        e.Cancel = True
                    Else
                        lbl_CME_Padrao_Contratos.Text = .Fields("DS_CME").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Padrao_Contratos, "")
                    End If
                    .Close()
                End With
                ObjSql = Nothing
            Else
                lbl_CME_Padrao_Contratos.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Padrao_Contratos, "")
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_CME_Padrao_Contratos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CME_Padrao_Contratos.Click
        Try
            ' frm_Nome is the plain form name here with no field suffix, since no other button on
            ' this form opens frm_PesqCME.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqCME, "frm_CME")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_TipoDoc_GotFocus(sender As Object, e As EventArgs) Handles txt_TipoDoc.GotFocus

        ComFocus(Me, txt_TipoDoc, "Código da Operação - Tipo de Documento.")

    End Sub
    Private Sub txt_TipoDoc_LostFocus(sender As Object, e As EventArgs) Handles txt_TipoDoc.LostFocus

        SemFocus(Me, txt_TipoDoc)

    End Sub
    Private Sub txt_TipoDoc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_TipoDoc.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_TipoDoc_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_TipoDoc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_TipoDoc.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    ''' <summary>
    ''' Same flow as the other validators, against SEL_TIPO_DOCUMENTOS, with the description written
    ''' to lbl_TipoDoc.
    ''' </summary>
    Private Sub txt_TipoDoc_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_TipoDoc.Validating
        Try
            If txt_TipoDoc.Text = txt_DescCampo Then
                Exit Sub
            End If

            Dim codigoTipoDoc As Long
            If Long.TryParse(txt_TipoDoc.Text, codigoTipoDoc) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo de Documento."
                Application.DoEvents()
                Dim ObjSql As New ADODB.Recordset
                Dim Sql As String
                With ObjSql
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' CD_OPERACAO is fixed at 2, so a document type whose code exists only under
                    ' another CD_OPERACAO value is reported as not found.
                    Sql = "SELECT DS_TIPODOCUMENTO FROM DBO.SEL_TIPO_DOCUMENTOS WHERE (CD_TIPODOCUMENTO = " & codigoTipoDoc & ") AND (CD_OPERACAO = 2) AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, ObjSql, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "Nenhum Registro com este Código")
                        e.Cancel = True
                    Else
                        lbl_TipoDoc.Text = .Fields("DS_TIPODOCUMENTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "")
                    End If
                    .Close()
                End With
                ObjSql = Nothing
            Else
                lbl_TipoDoc.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "")
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_TipoDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_TipoDoc.Click
        Try
            ' As with the CME button, frm_Nome carries no suffix because frm_PesqTipo_Documentos
            ' is opened only from here.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqTipo_Documentos, "frm_Tipo_Documentos")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' The days box has only focus and keystroke handlers; no Validating handler here checks its
    ''' value.
    ''' </summary>
    Private Sub txt_NrDias_Verificar_Venda_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDias_Verificar_Venda.GotFocus

        ComFocus(Me, txt_NrDias_Verificar_Venda, "Número de Dias Verificar Última Venda.")

    End Sub
    Private Sub txt_NrDias_Verificar_Venda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDias_Verificar_Venda.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_NrDias_Verificar_Venda_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDias_Verificar_Venda.LostFocus

        SemFocus(Me, txt_NrDias_Verificar_Venda)

    End Sub
    ''' <summary>
    ''' Opens the filial register as an MDI child; frm_Nome becomes CHAMOU_CADASTRO and, for numeric
    ''' text, Codigo_Pesquisado gets the code, both before CentraMDIFilho runs.
    ''' </summary>
    Private Sub lkb_Filial_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Filial.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        ' Non-numeric text leaves Codigo_Pesquisado untouched, so it keeps whatever value an
        ' earlier call stored.
        If IsNumeric(txt_Filial.Text) Then
            Codigo_Pesquisado = CLng(txt_Filial.Text)
        End If
        CentraMDIFilho(frm_Principal, frm_Filial)
    End Sub
    Private Sub lkb_Empresa_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Empresa.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Empresa.Text) Then
            Codigo_Pesquisado = CLng(txt_Empresa.Text)
        End If
        CentraMDIFilho(frm_Principal, frm_Empresa)
    End Sub
    ''' <summary>
    ''' Both series links open frm_Filial_Serie_NF; they differ only in which box supplies
    ''' Codigo_Pesquisado.
    ''' </summary>
    Private Sub lkb_Serie_NF_NFE_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Serie_NF_NFE.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Serie_Padrao_NF.Text) Then
            Codigo_Pesquisado = CLng(txt_Serie_Padrao_NF.Text)
        End If
        CentraMDIFilho(frm_Principal, frm_Filial_Serie_NF)
    End Sub
    ''' <summary>
    ''' Wired to lkb_Serie_Padrao_NFS, so it reads txt_Serie_Padrao_NFS.
    ''' </summary>
    Private Sub lkb_Serie_Padrao_NFe_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Serie_Padrao_NFS.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Serie_Padrao_NFS.Text) Then
            Codigo_Pesquisado = CLng(txt_Serie_Padrao_NFS.Text)
        End If
        CentraMDIFilho(frm_Principal, frm_Filial_Serie_NF)
    End Sub
    Private Sub txt_Serie_Padrao_NFS_GotFocus(sender As Object, e As EventArgs) Handles txt_Serie_Padrao_NFS.GotFocus

        ComFocus(Me, txt_Serie_Padrao_NFS, "Código Série Padrão NF.")

    End Sub
    Private Sub txt_Serie_Padrao_NFS_LostFocus(sender As Object, e As EventArgs) Handles txt_Serie_Padrao_NFS.LostFocus

        SemFocus(Me, txt_Serie_Padrao_NFS)

    End Sub
    Private Sub txt_Serie_Padrao_NFS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Serie_Padrao_NFS.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Serie_Padrao_NFS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Serie_Padrao_NFS.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Serie_Padrao_NFS_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Same lookup as the NF series box, against the same table and filters, so the NF and NFS
    ''' defaults are chosen from one set of series rows.
    ''' </summary>
    Private Sub txt_Serie_Padrao_NFS_Validating(ByVal sender As System.Object, ByVal e As CancelEventArgs) Handles txt_Serie_Padrao_NFS.Validating
        Try
            If txt_Serie_Padrao_NFS.Text = txt_DescCampo Then
                Exit Sub
            End If

            Dim codigoSerie As Long
            If Long.TryParse(txt_Serie_Padrao_NFS.Text, codigoSerie) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série Padrão NFS."
                Application.DoEvents()
                Dim ObjSql As New ADODB.Recordset
                Dim Sql As String
                With ObjSql
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql = "SELECT DS_SERIE " & _
                          "FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS " & _
                          "WHERE CD_SERIE = " & codigoSerie & " " & _
                          "AND CD_FILIAL = " & Variaveis.Codigo_Filial & " " & _
                          "AND CD_EMPRESA = " & Variaveis.Codigo_Empresa & " " & _
                          "AND X_ATIVO = 1"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, ObjSql, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NFS, "Nenhum Registro com este Código.")
                        e.Cancel = True
                    Else
                        lbl_Serie_Padrao_NFS.Text = .Fields("DS_SERIE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NFS, "")
                    End If
                    .Close()
                End With
                ObjSql = Nothing
            Else
                lbl_Serie_Padrao_NFS.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NFS, "")
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Serie_Padrao_NFS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Serie_Padrao_NFS.Click
        Try
            ' The _Serie_Padrao_NFS suffix tells this call apart from the two other series buttons
            ' sharing frm_PesqFilial_Serie_NF.
            frm_Nome = Me.Name & "_Serie_Padrao_NFS"
            Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txtMoeda_Validating( sender As Object,  e As CancelEventArgs) Handles txtMoeda.Validating
        ' The label is replaced on every validation, with no Try and no e.Cancel, so any text lets
        ' focus leave; non-numeric text empties the label without a query.
        lblMoeda.Text = BuscarDescricaoMoeda(txtMoeda.Text)
    End Sub

    Private Sub btnMoeda_Click( sender As Object,  e As EventArgs) Handles btnMoeda.Click
        ' The _Moeda suffix on frm_Nome is set before the shared frm_PesqPadrao search opens.
        frm_Nome = Me.Name & "_Moeda"
        Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas")

        ' The flag is read as soon as Centra_Pesquisa returns and reset to False at once, so a
        ' later search that selects nothing does not reuse an old True.
        If SelecionouRegistroPesquisa Then
            SelecionouRegistroPesquisa = False

            ' BuscarDadosMoeda is called with the box and its label only after a selection.
            BuscarDadosMoeda(txtMoeda, lblMoeda)
        End If
    End Sub

    ''' <summary>
    ''' Looks up the currency description for a whole-number code. Any other text, including an empty
    ''' box, returns String.Empty without touching the database.
    ''' </summary>
    Private Function BuscarDescricaoMoeda(codigoConta As String) As String
        Dim codigoMoeda As Long
        If Long.TryParse(codigoConta, codigoMoeda) Then
            ' The parsed Long is interpolated, so "7" gives WHERE CD_MOEDA = 7; the query matches
            ' on the currency code alone, with no company condition.
            Return ObterInstancia.BuscarPorQuery(Of String)($"SELECT DS_MOEDA FROM TBL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = {codigoMoeda}")
        Else
            Return String.Empty
        End If
    End Function

End Class
