' On construction, makes sure a per-company folder named by Codigo_Empresa_Mivorio_Tributario
' exists under Resources beside the application.
Imports Microsoft.Win32
Imports System.IO
Imports System.Drawing.Imaging
Imports MSHTML
Imports System.Threading.Thread
Imports ADODB
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D

Partial Public Class Mivorio_Tributario
    Sub New()

        Try

            If Not IO.Directory.Exists(My.Application.Info.DirectoryPath & "\Resources\" & Codigo_Empresa_Mivorio_Tributario) Then

                ' CreateDirectory also creates a missing Resources parent folder.
                IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Resources\" & Codigo_Empresa_Mivorio_Tributario)

            End If

        Catch ex As Exception

            ' Inside a constructor, GetCurrentMethod().Name gives ".ctor", so the message ends
            ' with that name.
            Call Trata_Erros(ex.Message & "FILIAIS Módulo: Trib" & vbNewLine & _
                             System.Reflection.MethodBase.GetCurrentMethod().Name, "")
        End Try

    End Sub
End Class
