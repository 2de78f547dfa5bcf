' Helpers for the WinForms application shared through one module: toolbar buttons and a report
' context menu bound with WithEvents, state for search and caller forms, and routines that touch
' the database and the local file system. AtualizarFinanceiroNFSe copies an NFS-e number from the
' billing view into the receivables table. Abrir_Imagem_Boleto writes a stored boleto PDF to disk,
' and Excluir_PDF_Relatorios removes those report files again. Every generated file name carries
' Sessao_ID, so files from different sessions in the same folder are kept apart. Long steps set
' frm_Principal.st_Status and call DoEvents so the status bar repaints before the blocking work
' starts.
Imports System.Data.SqlClient
Imports System.IO
Imports dalroLor.Variaveis
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.UI.Framework
Imports Mivorio.Empresarial.UI.Framework.Controles.Composto
Imports Mivorio.Empresarial.UI.Framework.Controles.Simples
Imports Mivorio.FormBase
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports IntegradorTerceiroDocFiscal
Imports Mivorio.Empresarial.Bibliotecas.Base
Imports Mivorio.Empresarial.Entities.Base
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Utilitarios

Partial Module Procedures
    ''' <summary>
    ''' These buttons are declared WithEvents so Handles clauses can bind to them, but no instance
    ''' is assigned here; a handler fires only after something assigns a button to the field.
    ''' </summary>
    Private WithEvents btn_Adiciona_Filtro As System.Windows.Forms.ToolStripButton
    Private WithEvents btn_Configura_Coluna_Grid_Grupo As System.Windows.Forms.ToolStripButton
    Private WithEvents btn_Colunas_Grid_Normal As System.Windows.Forms.ToolStripButton
    Private WithEvents btn_Configura_Combo_Filtro As System.Windows.Forms.ToolStripButton
    Private WithEvents btn_Ocultar_Pesquisa As System.Windows.Forms.ToolStripButton
    Private WithEvents btn_Configura_Campos As System.Windows.Forms.ToolStripButton
    Private WithEvents btn_Configura_Atalhos As System.Windows.Forms.ToolStripButton
    Private WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Private WithEvents btn_Visualizar_Permissoes As System.Windows.Forms.ToolStripButton
    Private WithEvents btn_Registro_Bloqueado_Edicao As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Unlike the context menu below it, this item is WithEvents because mnu_Relatorio_Email_Click
    ''' handles its Click.
    ''' </summary>
    Private WithEvents mnu_Relatorio_Email As New System.Windows.Forms.ToolStripMenuItem
    Private mnu_Relatorio As New System.Windows.Forms.ContextMenuStrip

    Dim X_Abrindo_Formulario_Local As Boolean = False
    Dim Ds_Nome_Campo As String = ""
    Dim Ds_Label_Campo As String = ""
    Dim Ds_Data_Type_Coluna_Grid As String = ""
    Dim Nome_Formulario_MDI As String = ""
    Private pnl_Filtros_Pesquisa As System.Windows.Forms.Panel
    Private dgv_Pesquisa As System.Windows.Forms.DataGridView
    Private txt_Texto_Pesquisa As System.Windows.Forms.TextBox
    Private Formulario_Pesquisa As Form
    Private Formulario_Pesquisa_Normal As Form
    Private Formulario_Chamou As Form
    Private Formulario_Abriu As Form
    Private Formulario_Permissoes As Form
    Private pnl_Load As Panel
    ''' <summary>
    ''' Both decimal-place counts start at 2 until something changes them.
    ''' </summary>
    Dim Numero_Casas_Decimais_Quantidade As Integer = 2
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer = 2
    Dim fieldErros As CamposObrigatorios = New CamposObrigatorios
    Dim FormulariosPesquisaSalvos As New List(Of FormularioPesquisa)()
    Public ControladorNotaTecnica As ControllerNotaTecnica = New ControllerNotaTecnica(3600000)

    ''' <summary>
    ''' Win32 imports. SetProcessWorkingSetSize sets this process's working-set limits, BlockInput
    ''' suspends keyboard and mouse input while passed True, and SetCursorPos moves the pointer to
    ''' screen coordinates.
    ''' </summary>
    Private Declare Function SetProcessWorkingSetSize Lib "kernel32.dll" (ByVal process As IntPtr, ByVal minimumWorkingSetSize As Integer, ByVal maximumWorkingSetSize As Integer) As Integer
    Public Declare Function BlockInput Lib "user32.dll" (ByVal Blk As Boolean) As Boolean
    Public Declare Function SetCursorPos Lib "user32" (ByVal X As Integer, ByVal Y As Integer) As Integer

    ''' <summary>
    ''' Reads only the first row of the view for the given lancamento. For example, lancamento 150
    ''' with NR_NUMERO_NFSE 42 and the display flag set stamps 42 onto every receivable whose
    ''' CD_NOTA_FATURAMENTO is 150. Nothing is written when the row is missing, the flag is off or
    ''' the number is null.
    ''' </summary>
    Sub AtualizarFinanceiroNFSe(ByVal codigoLancamento As Integer)
        Dim Rst_Nota_NFSe As New ADODB.Recordset
        Dim Sql_Nota_NFSe As String

        Sql_Nota_NFSe = "SELECT NR_NUMERO_NFSE, X_EXIBIR_NUMERO_NFSE FROM SEL_NFSE_FATURAMENTO WHERE CD_LANCAMENTO = " & codigoLancamento
        Try
            ' In ADO, cursor type 2 is a dynamic cursor and lock type 1 is read-only.
            Rst_Nota_NFSe.Open(Sql_Nota_NFSe, ConexaoBd.CnBanco, 2, 1)

            If Rst_Nota_NFSe.RecordCount > 0 Then
                If Rst_Nota_NFSe.Fields("X_EXIBIR_NUMERO_NFSE").Value = True Then
                    If Not IsDBNull(Rst_Nota_NFSe.Fields("NR_NUMERO_NFSE").Value) Then
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Número NFS-e Financeiro."
                        System.Windows.Forms.Application.DoEvents()
                        ' The number is concatenated as is, so it must be numeric for the UPDATE
                        ' to parse.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER SET NR_NUMERO_NFSE = " & Rst_Nota_NFSe.Fields("NR_NUMERO_NFSE").Value & " WHERE CD_NOTA_FATURAMENTO = " & codigoLancamento)
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        Finally
            ' The recordset is closed in Finally, so it is released even when the exception is
            ' rethrown.
            Fechar_Recordset(Rst_Nota_NFSe)
            Rst_Nota_NFSe = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The caller marker is stored in Variaveis.frm_Chamou before frm_Email is shown, so the value
    ''' is already set while that form opens.
    ''' </summary>
    Private Sub mnu_Relatorio_Email_Click(sender As Object, e As System.EventArgs) Handles mnu_Relatorio_Email.Click
        Try
            Variaveis.frm_Chamou = "enviar_Email"
            Call Centra_Pesquisa_Sem_Maximizar(frm_Email)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Recurses only into Panel children, so labels inside a GroupBox or TabPage are not reached.
    ''' The prefix test is ordinal and case-sensitive: "lblTotal" is cleared, but "LblTotal" and
    ''' "Label1" are not.
    ''' </summary>
    Public Sub LimparLabels(ByRef controle As System.Windows.Forms.Control)
        For Each controleInterno As Control In controle.Controls.OfType(Of Panel)()
            LimparLabels(controleInterno)
            Dim controleInfo As Panel = controleInterno
        Next

        For Each x As Label In controle.Controls.OfType(Of Label)().Where(Function(lblItem) lblItem.Name.StartsWith("lbl", StringComparison.Ordinal))
            x.Text = ""
        Next
    End Sub

    ''' <summary>
    ''' Filtro is used as the raw text of a WHERE clause and Tabela as a table name in the dbo
    ''' schema. The output path is Arquivos\Boleto_&lt;Cod_Lancamento&gt;_&lt;Sessao_ID&gt;.pdf; for
    ''' example, lancamento 15 in session 7 gives Boleto_15_7.pdf, and the default 0 gives
    ''' Boleto_0_7.pdf.
    ''' </summary>
    Public Sub Abrir_Imagem_Boleto(ByVal Tabela As String, ByVal Filtro As String, Optional Cod_Lancamento As Integer = 0)
        Try
            Dim Rst As New ADODB.RecordsetClass
            Dim sql As String

            frm_Principal.st_Status.Text = "Aguarde... Buscando Imagem."
            System.Windows.Forms.Application.DoEvents()
            ' The old file is deleted first, so a null or missing image leaves no file behind
            ' rather than a stale one from an earlier call.
            If File.Exists(My.Application.Info.DirectoryPath & "\Arquivos\Boleto_" & Cod_Lancamento & "_" & Sessao_ID & ".pdf") Then
                File.Delete(My.Application.Info.DirectoryPath & "\Arquivos\Boleto_" & Cod_Lancamento & "_" & Sessao_ID & ".pdf")
            End If

            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                ' Value 3 is a client-side cursor, which lets RecordCount report the actual row
                ' count.
                .CursorLocation = 3
                sql = "SELECT IM_BOLETO FROM DBO." & Tabela & " WHERE " & Filtro
                .Open(sql, , 2, 1)
                sql = ""
                If .RecordCount > 0 Then
                    If Not IsDBNull(.Fields("IM_BOLETO").Value) Then
                        Dim bytes As Byte()
                        bytes = .Fields("IM_BOLETO").Value
                        Dim ms As New MemoryStream(bytes)
                        If Not IO.Directory.Exists(My.Application.Info.DirectoryPath & "\Arquivos") Then
                            IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Arquivos")
                        End If
                        ' An empty file is created and closed first; the FileStream then reopens
                        ' it and writes the bytes from offset 0.
                        IO.File.CreateText(My.Application.Info.DirectoryPath & "\Arquivos\Boleto_" & Cod_Lancamento & "_" & Sessao_ID & ".pdf").Close()
                        Dim fs As New FileStream(My.Application.Info.DirectoryPath & "\Arquivos\Boleto_" & Cod_Lancamento & "_" & Sessao_ID & ".pdf", FileMode.OpenOrCreate, FileAccess.Write)
                        ' ms wraps the same array, so ms.Length equals the full blob size and the
                        ' whole image is written.
                        fs.Write(bytes, 0, ms.Length)
                        fs.Close()
                    End If
                End If

                .Close()
            End With

            ' This is reached only on success; after an error the status text keeps "Buscando
            ' Imagem" and the message goes to Trata_Erros instead of being rethrown.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes this session's DANFE, DACTE, boleto and report PDFs from the Arquivos and
    ''' RelatoriosPDF folders; each delete runs only when File.Exists finds the file.
    ''' </summary>
    Public Sub Excluir_PDF_Relatorios()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Liberando Relatórios PDF."
            System.Windows.Forms.Application.DoEvents()

            If File.Exists(My.Application.Info.DirectoryPath & "\Arquivos\Danfe_ONLINE_" & Sessao_ID & ".pdf") Then
                File.Delete(My.Application.Info.DirectoryPath & "\Arquivos\Danfe_ONLINE_" & Sessao_ID & ".pdf")
            End If

            If File.Exists(My.Application.Info.DirectoryPath & "\Arquivos\Relatorio_" & Sessao_ID & ".pdf") Then
                File.Delete(My.Application.Info.DirectoryPath & "\Arquivos\Relatorio_" & Sessao_ID & ".pdf")
            End If

            If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_ONLINE_" & Sessao_ID & ".pdf") Then
                File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_ONLINE_" & Sessao_ID & ".pdf")
            End If

            If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Relatorio_" & Sessao_ID & ".pdf") Then
                File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Relatorio_" & Sessao_ID & ".pdf")
            End If

            If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf") Then
                File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf")
            End If

            If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf") Then
                File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf")
            End If

            If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & ".pdf") Then
                File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & ".pdf")
            End If

            If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf") Then
                File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf")
            End If

            If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Relatorio_Extra_" & Sessao_ID & ".pdf") Then
                File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Relatorio_Extra_" & Sessao_ID & ".pdf")
            End If

            ' This wildcard is not limited to Sessao_ID, so it removes boleto PDFs written under
            ' every session in Arquivos. If that folder does not exist, GetFiles throws and the
            ' error goes to Trata_Erros, but the deletions above have already run.
            For Each J In IO.Directory.GetFiles(My.Application.Info.DirectoryPath & "\Arquivos\", "Boleto_*.pdf")
                System.IO.File.Delete(J)
            Next
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

End Module
