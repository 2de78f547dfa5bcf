' Stores and retrieves binary electronic-invoice artifacts in the database through ADODB
' recordsets, keyed by a launch, note or ID code. The two barcode routines render the access key
' as a Code 128 JPEG on disk. They then read that file back into a byte array and write it to an
' image column, either on a billing row or on a per-user DANFE temporary row. The two XML routines
' copy a file from disk into a column whose table is chosen by a screen code, inside a transaction
' on a separate connection built from the shared connection string. The last routine reads the
' cancellation XML back into an Arquivos folder under the application directory and can open it.
' Status text on frm_Principal is refreshed with DoEvents between steps, and every failure is
' routed to Trata_Erros with the method name.
Imports System.IO
Imports System.Data.SqlClient
Imports ADODB

Imports System.Drawing.Imaging
Imports System.Drawing.Text

Imports System.Environment
Imports System.IO.Path
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Math
Imports System.Xml

Imports System.IO.Ports
Imports System.Threading

Imports System.Data.Linq.SqlClient

Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO.Directory

Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports iTextSharp.text.xml


Partial Public Class nfe

    ''' <summary>
    ''' Writes the barcode image for Nr_ChaveNFE to nomeArquivo, then loads that file's bytes into
    ''' IM_CODIGO_BARRAS_NFSE of the TBL_NOTAS_FATURAMENTO row whose CD_LANCAMENTO equals
    ''' Cod_Lancamento. The database value comes from the file on disk, not from the in-memory
    ''' image, so the file must be saved before it is read back.
    ''' </summary>
    Public Sub Gera_Codigo_BarraNFSE(ByVal Cod_Lancamento As Long,
                                     ByVal Nr_ChaveNFE As String,
                                     ByVal nomeArquivo As String)

        Try
            Dim Bar As BarcodeInter25 = New BarcodeInter25()

            Dim Bar128 As Barcode128 = New Barcode128

            Bar128.CodeType = 199
            ' The access key string itself is the barcode content, so the image encodes exactly
            ' the characters passed in.
            Bar128.Code = Nr_ChaveNFE
            Bar128.BarHeight = 50
            Bar128.N = 3

            frm_Principal.st_Status.Text = "Aguarde... Gerando Código de Barras."
            ' DoEvents lets the status label repaint before the image work blocks the UI thread.
            Application.DoEvents()
            ' Image.Save throws on an empty nomeArquivo, so control goes to the Catch and nothing
            ' reaches the database.
            Using ImagemArquivo As System.Drawing.Image = Bar128.CreateDrawingImage(System.Drawing.Color.Black, System.Drawing.Color.White)
                ImagemArquivo.Save(nomeArquivo, ImageFormat.Jpeg)
            End Using
            Using Imagem As System.Drawing.Image = Bar128.CreateDrawingImage(System.Drawing.Color.Black, System.Drawing.Color.White)
                Using ms As New System.IO.MemoryStream()
                    Imagem.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                End Using
            End Using
            Thread.Sleep(200)

            frm_Principal.st_Status.Text = "Aguarde... Gravando Código de Barras."
            Application.DoEvents()

            If Trim(nomeArquivo) <> "" Then

                ' Reads the whole file into an array sized to its length. For example, a
                ' 12,000-byte JPEG gives New Byte(11999), which holds 12,000 elements.
                Dim fs As New FileStream(nomeArquivo, FileMode.Open, FileAccess.Read)
                Dim data() As Byte = New Byte(fs.Length - 1) {}
                fs.Read(data, 0, data.Length)
                fs.Close()

                Dim VI_Sql As String

                Dim rs As New ADODB.Recordset

                ' The client-side cursor with optimistic locking lets the field be assigned on the
                ' open recordset and then written back by Update.
                rs.ActiveConnection = ConexaoBd.CnBanco
                rs.CursorLocation = CursorLocationEnum.adUseClient

                VI_Sql = "SELECT CD_LANCAMENTO, IM_CODIGO_BARRAS_NFSE FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & Cod_Lancamento & ")"

                rs.Open(VI_Sql,
                        CursorType:=CursorTypeEnum.adOpenDynamic,
                        LockType:=LockTypeEnum.adLockOptimistic)
                VI_Sql = String.Empty

                ' The value goes to the current record, which is the first row returned. If no row
                ' matches, the recordset is at EOF, the assignment raises an error, and that error
                ' lands in the Catch.
                rs.Fields("IM_CODIGO_BARRAS_NFSE").Value = data
                rs.Update()
                rs.Close()

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same render, save and reload pipeline as the NFSE routine. The bytes are stored
    ''' in IM_CODIGO_BARRAS of the TMP_NFE_DANFE row matching both the key and the current user's
    ''' Codigo_Usuario. A Nothing or empty key returns at once, with no file or status change.
    ''' </summary>
    Public Sub Gera_Codigo_BarraNFE(ByVal Nr_ChaveNFE As String,
                                    ByVal nomeArquivo As String)

        Try

            If Nr_ChaveNFE Is Nothing OrElse Nr_ChaveNFE = String.Empty Then
                Exit Sub
            End If

            Dim Bar As BarcodeInter25 = New BarcodeInter25()

            Dim Bar128 As Barcode128 = New Barcode128

            Bar128.CodeType = 199
            Bar128.Code = Nr_ChaveNFE
            Bar128.BarHeight = 50
            Bar128.N = 3

            frm_Principal.st_Status.Text = "Aguarde... Gerando Código de Barras."
            Application.DoEvents()
            Using ImagemArquivo As System.Drawing.Image = Bar128.CreateDrawingImage(System.Drawing.Color.Black, System.Drawing.Color.White)
                ImagemArquivo.Save(nomeArquivo, ImageFormat.Jpeg)
            End Using
            Using Imagem As System.Drawing.Image = Bar128.CreateDrawingImage(System.Drawing.Color.Black, System.Drawing.Color.White)
                Using ms As New System.IO.MemoryStream()
                    Imagem.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                End Using
            End Using
            Thread.Sleep(200)

            frm_Principal.st_Status.Text = "Aguarde... Gravando Código de Barras."
            Application.DoEvents()

            If Trim(nomeArquivo) <> "" Then

                Dim fs As New FileStream(nomeArquivo, FileMode.Open, FileAccess.Read)
                Dim data() As Byte = New Byte(fs.Length - 1) {}
                fs.Read(data, 0, data.Length)
                fs.Close()

                Dim VI_Sql As String

                Dim rs As New ADODB.Recordset

                If Nr_ChaveNFE <> String.Empty Then
                    rs.ActiveConnection = ConexaoBd.CnBanco
                    rs.CursorLocation = CursorLocationEnum.adUseClient

                    ' Single quotes in the key are doubled so it stays inside the SQL literal; for
                    ' example, ab'c becomes 'ab''c'. The CD_USUARIO filter limits the update to
                    ' the current user's temporary DANFE row.
                    VI_Sql = "SELECT CD_LANCAMENTO, IM_CODIGO_BARRAS FROM DBO.TMP_NFE_DANFE WHERE (NR_CHAVE_NFE = '" & Replace(Nr_ChaveNFE, "'", "''") & "') AND (CD_USUARIO = " & Codigo_Usuario & ")"

                    rs.Open(VI_Sql,
                            CursorType:=CursorTypeEnum.adOpenDynamic,
                            LockType:=LockTypeEnum.adLockOptimistic)
                    VI_Sql = String.Empty

                    rs.Fields("IM_CODIGO_BARRAS").Value = data
                    rs.Update()
                    rs.Close()
                End If
                rs = Nothing

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Sub

    ''' <summary>
    ''' Loads a cancellation XML file into the IM_XML_CANCELAMENTO column of the row chosen by
    ''' Nr_Tela_NFe. Codes 0, 10, 13, 15 and 16 target TBL_NOTAS_EMITIDAS by CD_NOTA. Codes 1, 2, 6,
    ''' 14, 17 and 18 target TBL_NOTAS_FATURAMENTO by CD_LANCAMENTO. Code 3 targets
    ''' TMP_NFE_DISTRIBUICAO by CD_ID. Any other code leaves VI_Sql empty, so Open raises and the
    ''' Catch rolls back.
    ''' </summary>
    Public Sub Grava_XML_Cancelamento_Database(ByVal Cd_Lancamento As Long,
                                               ByVal Nr_ChaveNFE As String,
                                               ByVal nomeArquivo As String,
                                               ByVal Nr_Tela_NFe As Long)

        ' Declared outside the Try so the Catch can still roll back and close it.
        Dim Cn_Local As New ADODB.Connection

        Try

            ' A missing file returns before any connection is opened, leaving the stored column
            ' untouched.
            If Not File.Exists(nomeArquivo) Then
                Exit Sub
            End If

            ' A separate connection built from the shared connection string keeps this transaction
            ' apart from ConexaoBd.CnBanco and anything else using it.
            Cn_Local.ConnectionString = ConexaoBd.CnBanco.ConnectionString

            Cn_Local.Open()

            ' The transaction starts before the recordset opens, so the Update below runs inside
            ' it and becomes permanent only at CommitTrans.
            Cn_Local.BeginTrans()

            Dim rs As New ADODB.Recordset

            Dim VI_Sql As String = ""

            rs.ActiveConnection = Cn_Local
            rs.CursorLocation = CursorLocationEnum.adUseClient

            If Nr_Tela_NFe = 0 Then
                VI_Sql = "SELECT IM_XML_CANCELAMENTO           FROM DBO.TBL_NOTAS_EMITIDAS    WHERE (CD_NOTA       = " & Cd_Lancamento & ")"
            End If

            If Nr_Tela_NFe = 1 Then
                VI_Sql = "SELECT IM_XML_CANCELAMENTO           FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & Cd_Lancamento & ")"
            End If

            If Nr_Tela_NFe = 2 Then
                VI_Sql = "SELECT IM_XML_CANCELAMENTO           FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & Cd_Lancamento & ")"
            End If

            If Nr_Tela_NFe = 14 Then
                VI_Sql = "SELECT IM_XML_CANCELAMENTO          FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & Cd_Lancamento & ")"
            End If

            If Nr_Tela_NFe = 3 Then
                ' The update lands in the IM_XML_CANCELAMENTO column of the distribution row, the
                ' column read back when the cancellation XML is opened.
                VI_Sql = "SELECT IM_XML_CANCELAMENTO FROM DBO.TMP_NFE_DISTRIBUICAO  WHERE (CD_ID         = " & Cd_Lancamento & ")"
            End If

            If Nr_Tela_NFe = 6 Then
                VI_Sql = "SELECT IM_XML_CANCELAMENTO           FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & Cd_Lancamento & ")"
            End If

            If Nr_Tela_NFe = 10 Then
                VI_Sql = "SELECT IM_XML_CANCELAMENTO          FROM DBO.TBL_NOTAS_EMITIDAS    WHERE (CD_NOTA       = " & Cd_Lancamento & ")"
            End If

            If Nr_Tela_NFe = 13 Then
                VI_Sql = "SELECT IM_XML_CANCELAMENTO          FROM DBO.TBL_NOTAS_EMITIDAS    WHERE (CD_NOTA       = " & Cd_Lancamento & ")"
            End If

            If Nr_Tela_NFe = 15 Then
                VI_Sql = "SELECT IM_XML_CANCELAMENTO          FROM DBO.TBL_NOTAS_EMITIDAS    WHERE (CD_NOTA       = " & Cd_Lancamento & ")"
            End If

            If Nr_Tela_NFe = 16 Then
                VI_Sql = "SELECT IM_XML_CANCELAMENTO          FROM DBO.TBL_NOTAS_EMITIDAS    WHERE (CD_NOTA       = " & Cd_Lancamento & ")"
            End If

            If Nr_Tela_NFe = 17 Then
                VI_Sql = "SELECT IM_XML_CANCELAMENTO          FROM DBO.TBL_NOTAS_FATURAMENTO    WHERE (CD_LANCAMENTO       = " & Cd_Lancamento & ")"
            End If
            If Nr_Tela_NFe = 18 Then
                VI_Sql = "SELECT IM_XML_CANCELAMENTO          FROM DBO.TBL_NOTAS_FATURAMENTO    WHERE (CD_LANCAMENTO       = " & Cd_Lancamento & ")"
            End If


            rs.Open(VI_Sql,
                    CursorType:=CursorTypeEnum.adOpenDynamic,
                    LockType:=LockTypeEnum.adLockOptimistic)
            VI_Sql = String.Empty

            If Trim(nomeArquivo) <> "" Then
                frm_Principal.st_Status.Text = "Aguarde... Salvando XML Cancelamento da NF-e."
                Application.DoEvents()

                Dim fs As New FileStream(nomeArquivo, FileMode.Open, FileAccess.Read)
                Dim data() As Byte = New Byte(fs.Length - 1) {}
                fs.Read(data, 0, data.Length)
                fs.Close()

                rs.Fields("IM_XML_CANCELAMENTO").Value = data
            End If

            ' Update writes the assigned bytes to the selected row. With no matching row, it fails
            ' and the transaction is rolled back.
            rs.Update()
            rs.Close()

            rs = Nothing

            ' Reached only after Update succeeds, so a partial write is never committed.
            Cn_Local.CommitTrans()
            Cn_Local.Close()
            Cn_Local = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Rollback has its own Try because the failure may have come before BeginTrans, such
            ' as Open failing, where RollbackTrans would itself raise. Swallowing that error keeps
            ' the original message for Trata_Erros.
            Try
                Cn_Local.RollbackTrans()
            Catch exRb As Exception
            End Try
            Try
                Cn_Local.Close()
                Cn_Local = Nothing

            Catch ex1 As Exception

            End Try

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Sub
    ''' <summary>
    ''' Loads an XML file into the row chosen by Nr_Tela_NFe. Besides the note tables, it covers
    ''' codes 4 and 5 for the two correction-letter tables, 7 for the recipient manifest, 16 for
    ''' delivery failure and 25 for events. Code 16 here targets TBL_INSUCESSO_ENTREGA, unlike the
    ''' cancellation routine, where 16 means TBL_NOTAS_EMITIDAS. Unlisted codes leave VI_Sql empty,
    ''' so the Catch rolls back.
    ''' </summary>
    Public Sub Grava_XML_DataBase(ByVal Cd_Lancamento As Long,
                                  ByVal Nr_ChaveNFE As String,
                                  ByVal nomeArquivo As String,
                                  ByVal Nr_Tela_NFe As Long)

        Dim Cn_Local As New ADODB.Connection

        Try

            If Not File.Exists(nomeArquivo) Then
                Exit Sub
            End If

            ' Holds the column that receives the bytes. It must name the column selected in VI_Sql
            ' or the Fields lookup fails, which is why code 16 changes both together.
            Dim X_Nome_Coluna = "IM_XML"

            Cn_Local.ConnectionString = ConexaoBd.CnBanco.ConnectionString

            Cn_Local.Open()

            Cn_Local.BeginTrans()

            Dim rs As New ADODB.Recordset

            Dim VI_Sql As String = ""

            rs.ActiveConnection = Cn_Local
            rs.CursorLocation = CursorLocationEnum.adUseClient

            'Notas Emitidas

            If Nr_Tela_NFe = 0 Then                      '-- Entrada e Saída
                VI_Sql = " SELECT IM_XML FROM DBO.TBL_NOTAS_EMITIDAS                   WHERE (CD_NOTA       = " & Cd_Lancamento & ")"
            End If

            'Notas Saída

            If Nr_Tela_NFe = 1 Then                      '-- Saída
                VI_Sql = " SELECT IM_XML FROM DBO.TBL_NOTAS_FATURAMENTO                WHERE (CD_LANCAMENTO = " & Cd_Lancamento & ")"
            End If

            If Nr_Tela_NFe = 2 Then                      '-- Serviço
                VI_Sql = " SELECT IM_XML FROM DBO.TBL_NOTAS_FATURAMENTO                WHERE (CD_LANCAMENTO = " & Cd_Lancamento & ")"
            End If

            If Nr_Tela_NFe = 14 Then                      '-- Venda Rápida
                VI_Sql = " SELECT IM_XML FROM DBO.TBL_NOTAS_FATURAMENTO               WHERE (CD_LANCAMENTO = " & Cd_Lancamento & ")"
            End If

            If Nr_Tela_NFe = 3 Then                      '-- Distribuição
                VI_Sql = " SELECT IM_XML FROM DBO.TMP_NFE_DISTRIBUICAO                 WHERE (CD_ID         = " & Cd_Lancamento & ")"
            End If

            'Carta de Correção

            If Nr_Tela_NFe = 4 Then                      '-- Emissão
                VI_Sql = " SELECT IM_XML FROM DBO.TBL_NOTAS_FATURAMENTO_CARTA_CORRECAO WHERE (CD_ID         = " & Cd_Lancamento & ")"
            End If

            If Nr_Tela_NFe = 5 Then                      '-- Recebimento
                VI_Sql = " SELECT IM_XML FROM DBO.TBL_NOTAS_EMITIDAS_CARTA_CORRECAO    WHERE (CD_ID         = " & Cd_Lancamento & ")"
            End If

            'Cancelamento

            If Nr_Tela_NFe = 6 Then                      '-- Saída
                VI_Sql = " SELECT IM_XML FROM DBO.TBL_NOTAS_FATURAMENTO                WHERE (CD_LANCAMENTO = " & Cd_Lancamento & ")"
            End If

            'Manifesto do Destinatário

            If Nr_Tela_NFe = 7 Then
                VI_Sql = " SELECT IM_XML FROM DBO.TBL_NFE_MANIFESTO_DESTINATARIO       WHERE (CD_ID         = " & Cd_Lancamento & ")"
            End If

            'Devolução/Ajuste
            If Nr_Tela_NFe = 10 Then
                VI_Sql = "SELECT IM_XML FROM DBO.TBL_NOTAS_EMITIDAS                   WHERE (CD_NOTA       = " & Cd_Lancamento & ")"
            End If

            If Nr_Tela_NFe = 13 Then
                VI_Sql = " SELECT IM_XML FROM DBO.TBL_NOTAS_EMITIDAS                  WHERE (CD_NOTA       = " & Cd_Lancamento & ")"
            End If

            If Nr_Tela_NFe = 15 Then                      '-- Entrada
                VI_Sql = " SELECT IM_XML FROM DBO.TBL_NOTAS_EMITIDAS                  WHERE (CD_NOTA       = " & Cd_Lancamento & ")"
            End If

            'Agendamento de Entrega

            If Nr_Tela_NFe = 16 Then                      '-- Insucesso de Entrega
                ' The delivery-failure table stores the file in IM_XML_ENVIO rather than IM_XML.
                X_Nome_Coluna = "IM_XML_ENVIO"
                VI_Sql = " SELECT IM_XML_ENVIO FROM DBO.TBL_INSUCESSO_ENTREGA         WHERE (CD_ID         = " & Cd_Lancamento & ")"
            End If

            'Evento

            If Nr_Tela_NFe = 25 Then
                VI_Sql = " SELECT IM_XML FROM DBO.TBL_EVENTO  WHERE (CD_EVENTO = " & Cd_Lancamento & ")"
            End If

            rs.Open(VI_Sql,
                    CursorType:=CursorTypeEnum.adOpenDynamic,
                    LockType:=LockTypeEnum.adLockOptimistic)
            VI_Sql = String.Empty

            If Trim(nomeArquivo) <> "" Then
                frm_Principal.st_Status.Text = "Aguarde... Salvando XML da NF-e."
                Application.DoEvents()

                Dim fs As New FileStream(nomeArquivo, FileMode.Open, FileAccess.Read)
                Dim data() As Byte = New Byte(fs.Length - 1) {}
                fs.Read(data, 0, data.Length)
                fs.Close()

                ' X_Nome_Coluna picks the target field, so this single assignment serves every
                ' screen code.
                rs.Fields(X_Nome_Coluna).Value = data
            End If

            rs.Update()
            rs.Close()

            rs = Nothing

            Cn_Local.CommitTrans()
            Cn_Local.Close()
            Cn_Local = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Try
                Cn_Local.RollbackTrans()
            Catch exRb As Exception
            End Try
            ' Closing is attempted separately from rollback so a failed rollback still releases
            ' the connection.
            Try
                Cn_Local.Close()
                Cn_Local = Nothing

            Catch ex1 As Exception

            End Try

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Sub

    ''' <summary>
    ''' Reads IM_XML_CANCELAMENTO for the row chosen by Nr_Tela_NFe, using the same table mapping as
    ''' the save routine for codes 0, 1, 2, 3, 6, 10, 13, 14 and 15. Stored bytes are written to
    ''' Arquivos\&lt;key&gt;-ped-can.xml under the application directory. If the column is null, a
    ''' copy in NFe\Canceladas is used instead. The file is opened only when X_Abrir_Arquivo is
    ''' True.
    ''' </summary>
    Public Sub Abrir_XML_Cancelamento(ByVal Cd_Lancamento As Long,
                                      ByVal Nr_ChaveNFE As String,
                                      ByVal Nr_Tela_NFe As Long,
                                      ByVal X_Abrir_Arquivo As Boolean)
        Try

            Dim rs As New ADODB.Recordset

            Dim VI_Sql As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Buscando XML do Lançamento."

            With rs
                ' Uses the shared connection without a transaction, since nothing here calls
                ' Update.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                If Nr_Tela_NFe = 0 Then                   '-- Entrada e Saída
                    VI_Sql = "SELECT IM_XML_CANCELAMENTO FROM DBO.TBL_NOTAS_EMITIDAS    WHERE (CD_NOTA       = " & Cd_Lancamento & ")"
                End If
                If Nr_Tela_NFe = 1 Then
                    VI_Sql = "SELECT IM_XML_CANCELAMENTO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & Cd_Lancamento & ")"
                End If

                If Nr_Tela_NFe = 2 Then
                    VI_Sql = "SELECT IM_XML_CANCELAMENTO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & Cd_Lancamento & ")"
                End If
                If Nr_Tela_NFe = 14 Then
                    VI_Sql = "SELECT IM_XML_CANCELAMENTO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & Cd_Lancamento & ")"
                End If

                If Nr_Tela_NFe = 3 Then
                    VI_Sql = "SELECT IM_XML_CANCELAMENTO FROM DBO.TMP_NFE_DISTRIBUICAO  WHERE (CD_ID         = " & Cd_Lancamento & ")"
                End If

                If Nr_Tela_NFe = 6 Then
                    VI_Sql = "SELECT IM_XML_CANCELAMENTO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & Cd_Lancamento & ")"
                End If

                If Nr_Tela_NFe = 10 Then
                    VI_Sql = "SELECT IM_XML_CANCELAMENTO FROM DBO.TBL_NOTAS_EMITIDAS   WHERE (CD_NOTA       = " & Cd_Lancamento & ")"
                End If

                If Nr_Tela_NFe = 13 Then
                    VI_Sql = "SELECT IM_XML_CANCELAMENTO FROM DBO.TBL_NOTAS_EMITIDAS   WHERE (CD_NOTA       = " & Cd_Lancamento & ")"
                End If

                If Nr_Tela_NFe = 15 Then
                    VI_Sql = "SELECT IM_XML_CANCELAMENTO FROM DBO.TBL_NOTAS_EMITIDAS   WHERE (CD_NOTA       = " & Cd_Lancamento & ")"
                End If

                .Open(VI_Sql,
                      CursorType:=CursorTypeEnum.adOpenDynamic,
                      LockType:=LockTypeEnum.adLockOptimistic)
                ' Resets the shared Codigo_Pesquisado to 0 once the query has run, whatever it
                ' returned.
                Codigo_Pesquisado = 0
                VI_Sql = String.Empty
                ' With a client-side cursor RecordCount is the real row count. Zero rows means no
                ' file is written and no message is shown.
                If .RecordCount > 0 Then


                    If Not IsDBNull(.Fields("IM_XML_CANCELAMENTO").Value) Then

                        Dim VI_Imagem As Byte() = CType(.Fields("IM_XML_CANCELAMENTO").Value, Byte())

                        Dim img As IO.MemoryStream = New IO.MemoryStream(VI_Imagem)

                        ' Creates the Arquivos folder on first use so the FileStream below has a
                        ' directory to write into.
                        If Not Directory.Exists(My.Application.Info.DirectoryPath & "\Arquivos") Then
                            Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Arquivos")
                        End If

                        ' Deletes any earlier copy first, because OpenOrCreate does not truncate.
                        ' For example, writing 4,000 bytes over an old 5,000-byte file would
                        ' otherwise leave the last 1,000 old bytes after the new XML.
                        If File.Exists(My.Application.Info.DirectoryPath & "\Arquivos\" & Nr_ChaveNFE & "-ped-can.xml") Then
                            File.Delete(My.Application.Info.DirectoryPath & "\Arquivos\" & Nr_ChaveNFE & "-ped-can.xml")
                        End If

                        Dim fs As New FileStream(My.Application.Info.DirectoryPath & "\Arquivos\" & Nr_ChaveNFE & "-ped-can.xml", FileMode.OpenOrCreate, FileAccess.ReadWrite)
                        ' The MemoryStream wraps VI_Imagem, so img.Length equals the array length
                        ' and the whole stored XML is written.
                        fs.Write(VI_Imagem, 0, CInt(img.Length))
                        fs.Close()
                        img = Nothing
                        VI_Imagem = Nothing
                        If X_Abrir_Arquivo = True Then
                            If File.Exists(My.Application.Info.DirectoryPath & "\Arquivos\" & Nr_ChaveNFE & "-ped-can.xml") Then
                                ' Process.Start hands the path to the shell, which opens it in the
                                ' program associated with .xml files.
                                Process.Start(My.Application.Info.DirectoryPath & "\Arquivos\" & Nr_ChaveNFE & "-ped-can.xml")
                            Else
                                MsgBox("Arquivo XML não Existe no Banco de Dados.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            End If

                        End If
                    Else
                        ' A null column means the database holds no cancellation XML, so the
                        ' routine looks for a local copy in NFe\Canceladas that follows the same
                        ' key-based naming.
                        If X_Abrir_Arquivo = True Then
                            If File.Exists(My.Application.Info.DirectoryPath & "\NFe\Canceladas\" & Nr_ChaveNFE & "-ped-can.xml") Then
                                Process.Start(My.Application.Info.DirectoryPath & "\NFe\Canceladas\" & Nr_ChaveNFE & "-ped-can.xml")
                            Else
                                MsgBox("Arquivo XML não Existe neste Computador.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            End If
                        End If
                    End If
                End If
                .Close()
            End With

            rs = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Sub

End Class
