' Maintains the additional data for one material. On load it reads the material code and name from
' frm_Materiais, then either finds the existing TBL_MATERIAIS_DADOS_ADICIONAIS record or starts a
' new one. Every input field has the same set of handlers: GotFocus and LostFocus call ComFocus
' and SemFocus, KeyPress filters typed characters through Numeros, NumerosD or Letras, and
' Validating calls Formata_Campos unless the text equals the shared txt_DescCampo. The ANP product
' and unit codes are instead checked against Excel support sheets, found by file-name prefix in
' the Tabelas Apoio folder. Closing may prompt to save and is blocked while the main form's
' ErrorProvider reports errors.
Imports Microsoft.Win32
Imports System.IO
Imports ADODB
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports Mivorio.FormBase

Partial Public Class frm_Materiais_Dados_Adicionais
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs the setup once when the form loads. frm_Materiais must already hold the material code
    ''' and name, because both are read straight from its text boxes. An exception is passed to
    ''' Trata_Erros together with the method name, and every step after the failing one is skipped.
    ''' </summary>
    Private Sub frm_Materiais_Dados_Adicionais_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Procedures.Get_Permissao_Usuario(TbPermissoes, Me)
            Procedures.Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()

            Procedures.Carrega_Configuracoes_Formulario(Me)
            Procedures.Cria_TxtFoco(Me)
            ' The ADODB recordset is given the shared connection and a client-side cursor here,
            ' before the Localizar or Novo call further down.
            Tb_DadosAdicionais.ActiveConnection = ConexaoBd.CnBanco
            Tb_DadosAdicionais.CursorLocation = CursorLocationEnum.adUseClient

            Dim ds As New DataSet
            ds = Funcoes.Get_Configuracoes_Empresa()

            ' Both checks guard against an empty result, and without a row RamoAtividadeEmpresa
            ' keeps whatever value it had before. CInt raises an error when NR_TIPO_EMPRESA is
            ' empty or not numeric, and the Catch below reports it.
            If ds.Tables.Count > 0 Then
                If ds.Tables(0).Rows.Count > 0 Then
                    RamoAtividadeEmpresa = CInt(ds.Tables(0).Rows(0)("NR_TIPO_EMPRESA").ToString())
                End If
            End If

            Cod_Material = frm_Materiais.txt_Codigo.Text
            Desc_Entidade = frm_Materiais.txt_Material.Text

            ' The material code is joined straight into the condition, so code 15 gives
            ' "CD_MATERIAL = 15". A count above zero loads the saved record through
            ' codigo_Pesquisado and Localizar; otherwise Novo(0) prepares a new one.
            If Busca_Count("TBL_MATERIAIS_DADOS_ADICIONAIS", "CD_MATERIAL = " & Cod_Material) > 0 Then
                codigo_Pesquisado = Cod_Material
                Localizar()
            Else
                Novo(0)
            End If


        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users whose permission row has X_Alterar set to True get the save prompt and the error
    ''' check. For every other user the close goes ahead without either.
    ''' </summary>
    Private Sub frm_Materiais_Dados_Adicionais_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                ' A disabled Editar button is what triggers the Yes/No/Cancel prompt.
                ' vbDefaultButton3 makes Cancel the default answer.
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?",
                                       vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' Cancelling keeps the form open and also skips the ErrorProvider
                            ' check further down.
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            ' Gravar(0) saves the record, and the close then still passes through
                            ' the ErrorProvider check below.
                            Gravar(0)
                        Case MsgBoxResult.No
                            With frm_Principal
                                .ErrorProvider.Clear()

                                ' When the close comes from the MDI parent shutting down, the form
                                ' is disposed here.
                                If e.CloseReason = CloseReason.MdiFormClosing Then
                                    Dispose()
                                End If
                            End With
                    End Select
                End If

                ' The provider is cleared first, and Verifica_ErrorProvider then decides the
                ' outcome: when it returns True for this form and provider, the close is
                ' cancelled.
                frm_Principal.ErrorProvider.Clear()
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_Dados_Adicionais_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The form is maximized once it is visible, and only then is TabOrder constructed with
        ' this form. The instance is not kept after the constructor returns.
        Me.WindowState = FormWindowState.Maximized

        Dim TabOrder As New TabOrder(Me)
    End Sub

    ''' <summary>
    ''' ComFocus receives the hint text for this field plus a trailing 0 or 1. The same
    ''' GotFocus/LostFocus pair repeats for every field below, with only the text and that argument
    ''' changing.
    ''' </summary>
    Private Sub txt_LimitePJ_GotFocus(sender As Object, e As System.EventArgs) Handles txt_LimitePJ.GotFocus
        ComFocus(Me, txt_LimitePJ, "Limite de Venda Mensal Pessoa Física.", 0)
    End Sub

    Private Sub txt_LimitePJ_LostFocus(sender As Object, e As EventArgs) Handles txt_LimitePJ.LostFocus
        SemFocus(Me, txt_LimitePJ, 1)
    End Sub

    Private Sub txt_LimitePJ_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_LimitePJ.KeyPress
        ' Numeros receives only the character code and returns the code to keep. Unlike the
        ' NumerosD fields, it is not given the field's current text, so the result depends on the
        ' key alone.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_LimitePJ_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_LimitePJ.Validating
        Try
            ' When the text equals the shared txt_DescCampo value, nothing happens. Otherwise
            ' Formata_Campos reformats the fields. e.Cancel is never set, so focus can always
            ' leave the field, even after an error.
            If txt_LimitePJ.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_LimitePF_GotFocus(sender As Object, e As EventArgs) Handles txt_LimitePF.GotFocus
        ComFocus(Me, txt_LimitePF, "Limite de Venda Mensal Pessoa Jurídica.", 0)
    End Sub

    Private Sub txt_LimitePF_LostFocus(sender As Object, e As EventArgs) Handles txt_LimitePF.LostFocus
        SemFocus(Me, txt_LimitePF, 1)
    End Sub

    Private Sub txt_LimitePF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_LimitePF.KeyPress
        ' NumerosD also receives the active control's current text. Here that control is the field
        ' taking the key, so whether a key is kept can depend on what the field already holds.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_LimitePF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_LimitePF.Validating
        Try
            If txt_LimitePF.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlMargem_Minima_GotFocus(sender As Object, e As EventArgs) Handles txt_VlMargem_Minima.GotFocus
        ComFocus(Me, txt_VlMargem_Minima, "Valor da Margem Mínima de Venda.", 0)
    End Sub

    Private Sub txt_VlMargem_Minima_LostFocus(sender As Object, e As EventArgs) Handles txt_VlMargem_Minima.LostFocus
        SemFocus(Me, txt_VlMargem_Minima, 1)
    End Sub

    Private Sub txt_VlMargem_Minima_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlMargem_Minima.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlMargem_Minima_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlMargem_Minima.Validating
        Try
            If txt_VlMargem_Minima.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conversao_Unidade_ISIMP_GotFocus(sender As Object, e As EventArgs) Handles txt_Conversao_Unidade_ISIMP.GotFocus
        ComFocus(Me, txt_Conversao_Unidade_ISIMP, "Valor de Conversão Unidade I-SIMP.", 0)
    End Sub

    Private Sub txt_Conversao_Unidade_ISIMP_LostFocus(sender As Object, e As EventArgs) Handles txt_Conversao_Unidade_ISIMP.LostFocus
        SemFocus(Me, txt_Conversao_Unidade_ISIMP, 1)
    End Sub

    Private Sub txt_Conversao_Unidade_ISIMP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conversao_Unidade_ISIMP.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Conversao_Unidade_ISIMP_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conversao_Unidade_ISIMP.Validating
        Try
            If txt_Conversao_Unidade_ISIMP.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Codigo_ANP_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo_ANP.GotFocus
        ComFocus(Me, txt_Codigo_ANP, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Codigo_ANP_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo_ANP.LostFocus
        SemFocus(Me, txt_Codigo_ANP, 1)
    End Sub

    ''' <summary>
    ''' One handler serves both the ANP code box and txtOperacaoProducao, so both accept only what
    ''' Numeros lets through.
    ''' </summary>
    Private Sub txtSomenteNumeros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo_ANP.KeyPress, txtOperacaoProducao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_ANP_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Codigo_ANP.KeyDown
        Try
            ' Pressing the key stored in Cd_Campo_Pesq opens the same ANP product search as the
            ' button next to the field.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Codigo_ANP_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the typed ANP product code in the T012 Excel support table. On a match it copies
    ''' the description into txtDescricaoANP; an empty code only clears the field's error icon. A
    ''' missing Tabelas Apoio folder makes GetFiles throw, and the Catch reports it.
    ''' </summary>
    Private Sub txt_Codigo_ANP_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo_ANP.Validating
        Try
            If txt_Codigo_ANP.Text = txt_DescCampo Then Exit Sub

            Dim sSQL, sQuery, sConexao As String

            If Trim(txt_Codigo_ANP.Text) <> "" Then
                Dim TbProdutos_ANP As New DataSet
                Dim Bs_Produto_ANP As New BindingSource

                ' The ? placeholder is filled by the OleDb parameter added below. Rows whose
                ' [ANPT012-SIMP] column holds 'Família' are excluded from the match.
                sSQL = "([ANPT012-SIMP] <> '" & "Família" & "') AND ([F6] = ?)"

                sQuery = "SELECT F5, F6 FROM [Produto$] WHERE " & sSQL

                ' DoEvents lets the status text repaint before the folder scan and the spreadsheet
                ' read hold the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                System.Windows.Forms.Application.DoEvents()

                'Pesquisa o nome do arquivo com o take 12 - Produtos
                Dim Nome_Arquivo_Produto As String = ""
                ' GetFiles returns full paths, and splitting on the folder prefix leaves just the
                ' file name. For example, "...\Tabelas Apoio\T012x.xls" gives "T012x.xls", whose
                ' first four characters "T012" end the loop.
                Dim Arquivos() As String = IO.Directory.GetFiles(My.Application.Info.DirectoryPath & "\Tabelas Apoio")

                For i = 0 To UBound(Arquivos)
                    Nome_Arquivo_Produto = Split(Arquivos(i).ToString, My.Application.Info.DirectoryPath & "\Tabelas Apoio\")(1)

                    If Mid(Nome_Arquivo_Produto, 1, 4) = "T012" Then
                        Exit For
                    End If
                Next

                ' The prefix is checked again after the loop because, with no match, the variable
                ' holds the last file name scanned. With an empty folder UBound is -1, the loop
                ' body never runs, and the name stays empty, so the same message appears.
                If Mid(Nome_Arquivo_Produto, 1, 4) <> "T012" Then
                    MsgBox("Tabela de Apoio ANP [Produtos] não Encontrada!", vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                ' Reads the spreadsheet through the Jet 4.0 OLE DB provider as an Excel 8.0 file,
                ' querying the [Produto$] sheet.
                sConexao = "Provider=Microsoft.Jet.OleDb.4.0;data source=" & My.Application.Info.DirectoryPath & "\Tabelas Apoio\" & Nome_Arquivo_Produto & ";Extended Properties=Excel 8.0;"
                Dim da As New OleDb.OleDbDataAdapter(sQuery, sConexao)
                ' OleDb binds parameters by position, not by name, so "F6" here only labels the
                ' value that fills the single ?.
                da.SelectCommand.Parameters.AddWithValue("F6", txt_Codigo_ANP.Text)

                ' Fill creates a table named "0". It is the only table in the new DataSet, so
                ' Tables(0) below refers to it.
                da.Fill(TbProdutos_ANP, CStr(0))  'Carrega tabela
                Bs_Produto_ANP.DataSource = TbProdutos_ANP

                ' With no row, an error icon is set on the field and the description stays as it
                ' was. With a match, the first row's F5 column becomes the description and the
                ' icon is cleared.
                If TbProdutos_ANP.Tables(0).Rows.Count < 1 Then
                    With frm_Principal
                        Provider_Erro(.ErrorProvider, txt_Codigo_ANP, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    End With
                Else
                    txtDescricaoANP.Text = TbProdutos_ANP.Tables(0).Rows(0).Item("F5").ToString
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Codigo_ANP, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Codigo_ANP, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Codigo_ANP_Click(sender As Object, e As EventArgs) Handles btn_Codigo_ANP.Click
        Try
            ' The form's name goes into the shared frm_Nome before the search form opens, so it is
            ' always set when Centra_Pesquisa runs.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqANP_Produtos, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtDescricaoANP_GotFocus(sender As Object, e As EventArgs) Handles txtDescricaoANP.GotFocus
        ComFocus(Me, txtDescricaoANP, "Descrição ANP.", 1)
    End Sub

    Private Sub txtDescricaoANP_LostFocus(sender As Object, e As EventArgs) Handles txtDescricaoANP.LostFocus
        SemFocus(Me, txtDescricaoANP, 1)
    End Sub

    Private Sub txtDescricaoANP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDescricaoANP.KeyPress
        ' Letras works on the character itself, with False as its second argument, whereas the
        ' numeric filters work on the character code.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txtDescricaoANP_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDescricaoANP.Validating
        Try
            If txtDescricaoANP.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtPercentualGLPDerivadoPetroleo_GotFocus(sender As Object, e As EventArgs) Handles txtPercentualGLPDerivadoPetroleo.GotFocus
        ' This field, the two gas percentage fields and Valor de Partida below all repeat the
        ' NumerosD key filter and the Formata_Campos validation.
        ComFocus(Me, txtPercentualGLPDerivadoPetroleo, "% GLP Derivado do Petróleo.", 1)
    End Sub

    Private Sub txtPercentualGLPDerivadoPetroleo_LostFocus(sender As Object, e As EventArgs) Handles txtPercentualGLPDerivadoPetroleo.LostFocus
        SemFocus(Me, txtPercentualGLPDerivadoPetroleo, 1)
    End Sub

    Private Sub txtPercentualGLPDerivadoPetroleo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPercentualGLPDerivadoPetroleo.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txtPercentualGLPDerivadoPetroleo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtPercentualGLPDerivadoPetroleo.Validating
        Try
            If txtPercentualGLPDerivadoPetroleo.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtPercentualGasNaturalNacional_GotFocus(sender As Object, e As EventArgs) Handles txtPercentualGasNaturalNacional.GotFocus
        ComFocus(Me, txtPercentualGasNaturalNacional, "% Gás Natural Nacional.", 1)
    End Sub

    Private Sub txtPercentualGasNaturalNacional_LostFocus(sender As Object, e As EventArgs) Handles txtPercentualGasNaturalNacional.LostFocus
        SemFocus(Me, txtPercentualGasNaturalNacional, 1)
    End Sub

    Private Sub txtPercentualGasNaturalNacional_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPercentualGasNaturalNacional.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txtPercentualGasNaturalNacional_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtPercentualGasNaturalNacional.Validating
        Try
            If txtPercentualGasNaturalNacional.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtPercentualGasNaturalImportado_GotFocus(sender As Object, e As EventArgs) Handles txtPercentualGasNaturalImportado.GotFocus
        ComFocus(Me, txtPercentualGasNaturalImportado, "% Gás Natural Importado.", 1)
    End Sub

    Private Sub txtPercentualGasNaturalImportado_LostFocus(sender As Object, e As EventArgs) Handles txtPercentualGasNaturalImportado.LostFocus
        SemFocus(Me, txtPercentualGasNaturalImportado, 1)
    End Sub

    Private Sub txtPercentualGasNaturalImportado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPercentualGasNaturalImportado.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txtPercentualGasNaturalImportado_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtPercentualGasNaturalImportado.Validating
        Try
            If txtPercentualGasNaturalImportado.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtValorPartida_GotFocus(sender As Object, e As EventArgs) Handles txtValorPartida.GotFocus
        ComFocus(Me, txtValorPartida, "Valor de Partida.", 1)
    End Sub

    Private Sub txtValorPartida_LostFocus(sender As Object, e As EventArgs) Handles txtValorPartida.LostFocus
        SemFocus(Me, txtValorPartida, 1)
    End Sub

    Private Sub txtValorPartida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorPartida.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txtValorPartida_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtValorPartida.Validating
        Try
            If txtValorPartida.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrMassa_Especifica_ANP_GotFocus(sender As Object, e As EventArgs) Handles txt_NrMassa_Especifica_ANP.GotFocus
        ' The massa específica field follows the same decimal-entry pattern, passing 0 as the last
        ' ComFocus argument where the fields above pass 1.
        ComFocus(Me, txt_NrMassa_Especifica_ANP, "Massa Específica de Acordo com Tabela ANP.", 0)
    End Sub

    Private Sub txt_NrMassa_Especifica_ANP_LostFocus(sender As Object, e As EventArgs) Handles txt_NrMassa_Especifica_ANP.LostFocus
        SemFocus(Me, txt_NrMassa_Especifica_ANP, 1)
    End Sub

    Private Sub txt_NrMassa_Especifica_ANP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrMassa_Especifica_ANP.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrMassa_Especifica_ANP_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrMassa_Especifica_ANP.Validating
        Try
            If txt_NrMassa_Especifica_ANP.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Unidade_ANP_GotFocus(sender As Object, e As EventArgs) Handles txt_Unidade_ANP.GotFocus
        ComFocus(Me, txt_Unidade_ANP, "Código da Unidade na ANP.", 1)
    End Sub

    Private Sub txt_Unidade_ANP_LostFocus(sender As Object, e As EventArgs) Handles txt_Unidade_ANP.LostFocus
        SemFocus(Me, txt_Unidade_ANP, 1)
    End Sub

    Private Sub txt_Unidade_ANP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Unidade_ANP.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Unidade_ANP_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Unidade_ANP.KeyDown
        Try
            ' Pressing the key stored in Cd_Campo_Pesq opens the ANP units search, exactly as the
            ' button does.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Unidade_ANP_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the typed unit code against the T015 Excel support table in the same way as the
    ''' product code. It only sets or clears the error icon; nothing is copied back into the form on
    ''' a match.
    ''' </summary>
    Private Sub txt_Unidade_ANP_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Unidade_ANP.Validating
        Try
            If txt_Unidade_ANP.Text = txt_DescCampo Then Exit Sub

            Dim sSQL, sQuery, sConexao As String

            If Trim(txt_Unidade_ANP.Text) <> "" Then
                Dim TbProdutos_ANP As New DataSet
                Dim Bs_Produto_ANP As New BindingSource

                ' Rows whose [ANPT015-SIMP] value is 'Código' are excluded, and the same column is
                ' compared with the typed code through the single ? parameter.
                sSQL = "([ANPT015-SIMP] <> '" & "Código" & "') AND ([ANPT015-SIMP] = ?)"

                sQuery = "SELECT [ANPT015-SIMP], Codigos_de_unidades_de_medida_20100701 FROM [Unidade Medida$] WHERE " & sSQL

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                System.Windows.Forms.Application.DoEvents()

                Dim Nome_Arquivo_Produto As String = ""
                Dim Arquivos() As String = IO.Directory.GetFiles(My.Application.Info.DirectoryPath & "\Tabelas Apoio")

                ' The same prefix scan as for products, here looking for a file name that starts
                ' with "T015". The check after the loop covers an empty folder or a folder with no
                ' match.
                For i = 0 To UBound(Arquivos)
                    Nome_Arquivo_Produto = Split(Arquivos(i).ToString, My.Application.Info.DirectoryPath & "\Tabelas Apoio\")(1)

                    If Mid(Nome_Arquivo_Produto, 1, 4) = "T015" Then
                        Exit For
                    End If
                Next

                If Mid(Nome_Arquivo_Produto, 1, 4) <> "T015" Then
                    MsgBox("Tabela de Apoio ANP [Produtos] não Encontrada!", vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                ' The sheet queried in this workbook is [Unidade Medida$], through the same Jet
                ' 4.0 Excel 8.0 connection string.
                sConexao = "Provider=Microsoft.Jet.OleDb.4.0;data source=" & My.Application.Info.DirectoryPath & "\Tabelas Apoio\" & Nome_Arquivo_Produto & ";Extended Properties=Excel 8.0;"
                Dim da As New OleDb.OleDbDataAdapter(sQuery, sConexao)
                ' The parameter name "ANPT015" is only a label, because OleDb fills the ? by
                ' position.
                da.SelectCommand.Parameters.AddWithValue("ANPT015", txt_Unidade_ANP.Text)

                da.Fill(TbProdutos_ANP, CStr(0))  'Carrega tabela
                Bs_Produto_ANP.DataSource = TbProdutos_ANP

                ' No row sets the error icon on the unit field, and any match clears it. The
                ' selected columns are not read.
                If TbProdutos_ANP.Tables(0).Rows.Count < 1 Then
                    With frm_Principal
                        Provider_Erro(.ErrorProvider, txt_Unidade_ANP, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    End With
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_ANP, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_ANP, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Unidade_ANP_Click(sender As Object, e As EventArgs) Handles btn_Unidade_ANP.Click
        Try
            ' The form's name goes into the shared frm_Nome before the units search form opens
            ' through Centra_Pesquisa.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqANP_Unidades_Medida, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


End Class
