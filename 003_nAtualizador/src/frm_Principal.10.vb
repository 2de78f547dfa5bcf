' Installs downloaded update packages into folders under Dir_nMivorio, as part of the form
' frm_Principal. A single routine runs in a fixed order. First it clears each folder whose package
' zip is present, then it creates a set of base folders and refreshes the working copies aut.zip
' and aut_aut.ZIP. Next it hands each package and its target folder to
' ZipFileExample.Zip.ExtractAll, and last it replaces every Destino_NN.dat with Arquivo_NN.dat for
' NN from 01 to 29. Progress is written to st_Status, and any exception ends the run and goes to
' Trata_Erros.
Imports Microsoft.VisualBasic
Imports ADODB
Imports System.IO
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.DateTime


Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole install in one pass: clear old program folders, recreate them, copy the
    ''' packages under their working names, extract them, then replace the auxiliary .dat files.
    ''' Dir_nMivorio is joined to names with no separator, so it must end with a backslash. Every
    ''' step sits in one Try, so the first exception skips all later steps, and steps already done
    ''' are not undone.
    ''' </summary>
    Private Sub Pasta_Atualizacao()
        ' Nothing here retries or rolls back. For example, if extracting calviFenPro.zip throws,
        ' the later extractions into calviFenAut, calviFenAutImg, calviFenLayoutExpress,
        ' Atualizador and calviFenDirAut are skipped. The Destino .dat files are not touched
        ' either, even though their folders may already have been cleared.
        Try
            ' Each step sets a status text with a counter suffix (-1 to -16, then -P). If the Try
            ' aborts, the last label shown points at the step that was running.
            st_Status.Text = "Limpando Pastas de Atualizacao..."
            ' Application.DoEvents processes pending window messages, so the new label text is
            ' painted before the next file operation blocks the UI thread. The same pair of lines
            ' comes before most steps below.
            Application.DoEvents()

            ' A folder is cleared only when its package zip is present. With no calviFen.zip, an
            ' existing calviFen folder keeps its old files, and the extraction into it further
            ' down is skipped too.
            If System.IO.File.Exists(Dir_nMivorio & "calviFen.zip") = True Then
                If System.IO.Directory.Exists(Dir_nMivorio & "calviFen") = True Then
                    Dim di As New IO.DirectoryInfo(Dir_nMivorio & "calviFen")
                    ' Delete(True) removes the folder and everything in it. A file in use or
                    ' marked read-only inside it makes the call throw, which jumps straight to the
                    ' Catch and skips every later step.
                    di.Delete(True)
                End If
            End If

            st_Status.Text = "Limpando Pastas de Atualizacao... -1"
            Application.DoEvents()

            ' Same test-then-delete pattern for calviFenPro, which is refilled from
            ' calviFenPro.zip at the extraction step.
            If System.IO.File.Exists(Dir_nMivorio & "calviFenPro.zip") = True Then
                If System.IO.Directory.Exists(Dir_nMivorio & "calviFenPro") = True Then
                    Dim di2 As New IO.DirectoryInfo(Dir_nMivorio & "calviFenPro")
                    di2.Delete(True)
                End If
            End If

            st_Status.Text = "Limpando Pastas de Atualizacao... -2"
            Application.DoEvents()

            ' This test sees aut_aut.ZIP before it is deleted and rebuilt from calviFenPro.zip
            ' further down. A copy left by an earlier run therefore decides whether calviFenAut is
            ' cleared now.
            If System.IO.File.Exists(Dir_nMivorio & "aut_aut.ZIP") = True Then
                If System.IO.Directory.Exists(Dir_nMivorio & "calviFenAut") = True Then
                    Dim di3 As New IO.DirectoryInfo(Dir_nMivorio & "calviFenAut")
                    di3.Delete(True)
                End If
            End If

            st_Status.Text = "Limpando Pastas de Atualizacao... -3"
            Application.DoEvents()

            ' Windows compares file names without regard to case, so this test also matches a
            ' download named calviFenDirAut.zip.
            If System.IO.File.Exists(Dir_nMivorio & "calviFenDirAut.ZIP") = True Then
                If System.IO.Directory.Exists(Dir_nMivorio & "calviFenDirAut") = True Then
                    Dim di4 As New IO.DirectoryInfo(Dir_nMivorio & "calviFenDirAut")
                    di4.Delete(True)
                End If
            End If

            st_Status.Text = "Limpando Pastas de Atualizacao... -4"
            Application.DoEvents()

            ' calviFenAutImg is not recreated in the creation step below. Its only refill is the
            ' extraction from calviFenAutImg.zip.
            If System.IO.File.Exists(Dir_nMivorio & "calviFenAutImg.zip") = True Then
                If System.IO.Directory.Exists(Dir_nMivorio & "calviFenAutImg") = True Then
                    Dim di5 As New IO.DirectoryInfo(Dir_nMivorio & "calviFenAutImg")
                    di5.Delete(True)
                End If
            End If

            st_Status.Text = "Limpando Pastas de Atualizacao... -5"
            Application.DoEvents()

            ' calviFenLayoutExpress is also removed in the CarregaAtualizador block below. The
            ' Exists test there makes the second removal a no-op when this one already ran.
            If System.IO.File.Exists(Dir_nMivorio & "calviFenLayoutExpress.zip") = True Then
                If System.IO.Directory.Exists(Dir_nMivorio & "calviFenLayoutExpress") = True Then
                    Dim di6 As New IO.DirectoryInfo(Dir_nMivorio & "calviFenLayoutExpress")
                    di6.Delete(True)
                End If
            End If

            ' When CarregaAtualizador.zip is present, every folder in this block is removed
            ' whatever other packages exist. Of these, only Atualizador is refilled from this
            ' package, and calviFenLayoutExpress only if its own package exists.
            If System.IO.File.Exists(Dir_nMivorio & "CarregaAtualizador.zip") = True Then
                st_Status.Text = "Limpando Pastas de Atualizacao... -6"
                Application.DoEvents()

                ' Atualizador is recreated empty in the creation step and then refilled from
                ' CarregaAtualizador.zip at the extraction step.
                If System.IO.Directory.Exists(Dir_nMivorio & "Atualizador") = True Then
                    Dim di As New IO.DirectoryInfo(Dir_nMivorio & "Atualizador")
                    di.Delete(True)
                End If

                ' The suffix -6 is shown twice, here and before the Atualizador removal, so a
                ' failure at either of these two steps leaves the same text in the label.
                st_Status.Text = "Limpando Pastas de Atualizacao... -6"
                Application.DoEvents()
                ' The trailing backslash on these paths names the same folder as the form without
                ' it used elsewhere. Directory.Exists and DirectoryInfo treat both the same.
                If System.IO.Directory.Exists(Dir_nMivorio & "calviFenLayoutExpress\") = True Then
                    Dim dl As New IO.DirectoryInfo(Dir_nMivorio & "calviFenLayoutExpress\")
                    dl.Delete(True)
                End If

                st_Status.Text = "Limpando Pastas de Atualizacao... -7"
                Application.DoEvents()
                ' calviFenCadastroSenha, Wpp_App_SocketIo, nPlugAuto and Pasta_10 to Pasta_16 are
                ' removed here but are neither recreated nor extracted anywhere in this routine.
                ' After a run with CarregaAtualizador.zip present, these folders no longer exist.
                If System.IO.Directory.Exists(Dir_nMivorio & "calviFenCadastroSenha\") = True Then
                    Dim dm As New IO.DirectoryInfo(Dir_nMivorio & "calviFenCadastroSenha\")
                    dm.Delete(True)
                End If

                st_Status.Text = "Limpando Pastas de Atualizacao... -8"
                Application.DoEvents()
                If System.IO.Directory.Exists(Dir_nMivorio & "Wpp_App_SocketIo\") = True Then
                    Dim dn As New IO.DirectoryInfo(Dir_nMivorio & "Wpp_App_SocketIo\")
                    dn.Delete(True)
                End If

                st_Status.Text = "Limpando Pastas de Atualizacao... -9"
                Application.DoEvents()
                If System.IO.Directory.Exists(Dir_nMivorio & "nPlugAuto\") = True Then
                    Dim do1 As New IO.DirectoryInfo(Dir_nMivorio & "nPlugAuto\")
                    do1.Delete(True)
                End If

                st_Status.Text = "Limpando Pastas de Atualizacao... -10"
                Application.DoEvents()
                If System.IO.Directory.Exists(Dir_nMivorio & "Pasta_10\") = True Then
                    Dim dp As New IO.DirectoryInfo(Dir_nMivorio & "Pasta_10\")
                    dp.Delete(True)
                End If

                st_Status.Text = "Limpando Pastas de Atualizacao... -11"
                Application.DoEvents()
                If System.IO.Directory.Exists(Dir_nMivorio & "Pasta_11\") = True Then
                    Dim dq As New IO.DirectoryInfo(Dir_nMivorio & "Pasta_11\")
                    dq.Delete(True)
                End If

                st_Status.Text = "Limpando Pastas de Atualizacao... -12"
                Application.DoEvents()
                If System.IO.Directory.Exists(Dir_nMivorio & "Pasta_12\") = True Then
                    Dim dr As New IO.DirectoryInfo(Dir_nMivorio & "Pasta_12\")
                    dr.Delete(True)
                End If

                st_Status.Text = "Limpando Pastas de Atualizacao... -13"
                Application.DoEvents()
                If System.IO.Directory.Exists(Dir_nMivorio & "Pasta_13\") = True Then
                    Dim ds As New IO.DirectoryInfo(Dir_nMivorio & "Pasta_13\")
                    ds.Delete(True)
                End If

                st_Status.Text = "Limpando Pastas de Atualizacao... -14"
                Application.DoEvents()
                If System.IO.Directory.Exists(Dir_nMivorio & "Pasta_14\") = True Then
                    Dim dt As New IO.DirectoryInfo(Dir_nMivorio & "Pasta_14\")
                    dt.Delete(True)
                End If

                st_Status.Text = "Limpando Pastas de Atualizacao... -15"
                Application.DoEvents()
                If System.IO.Directory.Exists(Dir_nMivorio & "Pasta_15\") = True Then
                    Dim du As New IO.DirectoryInfo(Dir_nMivorio & "Pasta_15\")
                    du.Delete(True)
                End If

                st_Status.Text = "Limpando Pastas de Atualizacao... -16"
                Application.DoEvents()
                If System.IO.Directory.Exists(Dir_nMivorio & "Pasta_16\") = True Then
                    Dim dv As New IO.DirectoryInfo(Dir_nMivorio & "Pasta_16\")
                    dv.Delete(True)
                End If
            End If

            ' Updates is cleared only when Updates.ZIP is present. Without it, the existing
            ' Updates folder keeps its contents, and the creation step below leaves it alone.
            If System.IO.File.Exists(Dir_nMivorio & "Updates.ZIP") = True Then
                st_Status.Text = "Limpando Pastas de Atualizacao... -P"
                Application.DoEvents()
                If System.IO.Directory.Exists(Dir_nMivorio & "Updates\") = True Then
                    Dim dPR As New IO.DirectoryInfo(Dir_nMivorio & "Updates\")
                    dPR.Delete(True)
                End If
                ' This second attempt runs only if the folder still exists after the recursive
                ' delete. Directory.Delete without the recursive flag throws IOException on a
                ' folder that is not empty, and the Catch then reports it.
                If System.IO.Directory.Exists(Dir_nMivorio & "Updates\") = True Then
                    System.IO.Directory.Delete(Dir_nMivorio & "Updates\")
                End If
            End If

            ' Six folders are created here whether or not their package exists. This is why a
            ' folder can be present but empty after a run that cleared it without having a package
            ' to fill it.
            st_Status.Text = "Criando Pastas de Atualizacao..."
            Application.DoEvents()

            ' Updates is created even when no Updates.ZIP was downloaded.
            If System.IO.Directory.Exists(Dir_nMivorio & "Updates") = False Then
                System.IO.Directory.CreateDirectory(Dir_nMivorio & "Updates")
            End If

            If System.IO.Directory.Exists(Dir_nMivorio & "calviFen") = False Then
                System.IO.Directory.CreateDirectory(Dir_nMivorio & "calviFen")
            End If

            If System.IO.Directory.Exists(Dir_nMivorio & "calviFenPro") = False Then
                System.IO.Directory.CreateDirectory(Dir_nMivorio & "calviFenPro")
            End If

            If System.IO.Directory.Exists(Dir_nMivorio & "calviFenAut") = False Then
                Dim d1 As IO.DirectoryInfo = System.IO.Directory.CreateDirectory(Dir_nMivorio & "calviFenAut")
            End If

            If System.IO.Directory.Exists(Dir_nMivorio & "calviFenDirAut") = False Then
                Dim d2 As IO.DirectoryInfo = System.IO.Directory.CreateDirectory(Dir_nMivorio & "calviFenDirAut")
            End If

            ' Atualizador is created here even without CarregaAtualizador.zip. In that case it was
            ' not cleared above, so an existing Atualizador keeps its contents.
            If System.IO.Directory.Exists(Dir_nMivorio & "Atualizador") = False Then
                Dim d3 As IO.DirectoryInfo = System.IO.Directory.CreateDirectory(Dir_nMivorio & "Atualizador")
            End If

            ' This repeats the Updates test from the start of this step. The folder already exists
            ' by now, so the test is false and nothing is created.
            If System.IO.Directory.Exists(Dir_nMivorio & "Updates\") = False Then
                Dim d4 As IO.DirectoryInfo = System.IO.Directory.CreateDirectory(Dir_nMivorio & "Updates\")
            End If

            ' Old working copies are removed before new ones are made from the downloaded
            ' packages.
            st_Status.Text = "Limpando Arquivos de Atualizacao..."
            Application.DoEvents()

            ' aut.zip and aut_aut.ZIP must be gone before the copies below. File.Copy is called
            ' without the overwrite argument, so it throws IOException if the destination name
            ' already exists.
            If System.IO.File.Exists(Dir_nMivorio & "aut.zip") = True Then System.IO.File.Delete(Dir_nMivorio & "aut.zip")
            If System.IO.File.Exists(Dir_nMivorio & "aut_aut.ZIP") = True Then System.IO.File.Delete(Dir_nMivorio & "aut_aut.ZIP")
            If System.IO.File.Exists(Dir_nMivorio & "calviFenAutImg.ZIP") = True Then System.IO.File.Delete(Dir_nMivorio & "calviFenAutImg.ZIP")
            If System.IO.File.Exists(Dir_nMivorio & "calviFenLayout.ZIP") = True Then System.IO.File.Delete(Dir_nMivorio & "calviFenLayout.ZIP")
            If System.IO.File.Exists(Dir_nMivorio & "calviFenPdv.ZIP") = True Then System.IO.File.Delete(Dir_nMivorio & "calviFenPdv.ZIP")
            If System.IO.File.Exists(Dir_nMivorio & "nPlugAuto.ZIP") = True Then System.IO.File.Delete(Dir_nMivorio & "nPlugAuto.ZIP")

            st_Status.Text = "Movendo Arquivos (calviFen)..."
            Application.DoEvents()
            ' The download is copied, not moved, so calviFen.zip is still there for the extraction
            ' below.
            If System.IO.File.Exists(Dir_nMivorio & "calviFen.zip") = True Then System.IO.File.Copy(Dir_nMivorio & "calviFen.zip", Dir_nMivorio & "aut.zip")
            ' calviFenPro.zip ends up extracted twice: as itself into calviFenPro, and as
            ' aut_aut.ZIP into calviFenAut.
            If System.IO.File.Exists(Dir_nMivorio & "calviFenPro.zip") = True Then System.IO.File.Copy(Dir_nMivorio & "calviFenPro.zip", Dir_nMivorio & "aut_aut.ZIP")
            If System.IO.File.Exists(Dir_nMivorio & "calviFenAutImg.zip") = True Then System.IO.File.Copy(Dir_nMivorio & "calviFenAutImg.zip", Dir_nMivorio & "calviFenAutImg.ZIP")
            If System.IO.File.Exists(Dir_nMivorio & "nPlugAuto.zip") = True Then System.IO.File.Copy(Dir_nMivorio & "nPlugAuto.zip", Dir_nMivorio & "nPlugAuto.ZIP")
            If System.IO.File.Exists(Dir_nMivorio & "calviFenLayout.zip") = True Then System.IO.File.Copy(Dir_nMivorio & "calviFenLayout.zip", Dir_nMivorio & "calviFenLayout.ZIP")
            If System.IO.File.Exists(Dir_nMivorio & "calviFenPdv.ZIP") = True Then System.IO.File.Delete(Dir_nMivorio & "calviFenPdv.ZIP")

            ' Extraction comes after the clearing and creation steps, so calviFen and calviFenPro
            ' receive the package contents in folders that were emptied in this run, or that held
            ' nothing before.
            st_Status.Text = "Extraindo Arquivos de Atualizacao..."
            Application.DoEvents()
            ' Both calls test for the original downloads calviFen.zip and calviFenPro.zip, not for
            ' the working copies. The copies are used only for calviFenAut further down.
            If System.IO.File.Exists(Dir_nMivorio & "calviFen.zip") = True Then ZipFileExample.Zip.ExtractAll(Dir_nMivorio & "calviFen.zip", Dir_nMivorio & "calviFen")
            If System.IO.File.Exists(Dir_nMivorio & "calviFenPro.zip") = True Then ZipFileExample.Zip.ExtractAll(Dir_nMivorio & "calviFenPro.zip", Dir_nMivorio & "calviFenPro")

            st_Status.Text = "Extraindo Arquivos de Atualizacao (Implantação)..."
            Application.DoEvents()
            ' Updates.ZIP goes into Updates, which was cleared at the -P step only when this same
            ' file exists. That keeps the clearing and the refill paired.
            If System.IO.File.Exists(Dir_nMivorio & "Updates.ZIP") = True Then ZipFileExample.Zip.ExtractAll(Dir_nMivorio & "Updates.ZIP", Dir_nMivorio & "Updates")

            st_Status.Text = "Extraindo Arquivos de Atualizacao Pdv/AutImg..."
            Application.DoEvents()
            ' aut_aut.ZIP was rebuilt from calviFenPro.zip in this run, so it exists here only if
            ' calviFenPro.zip was downloaded.
            If System.IO.File.Exists(Dir_nMivorio & "aut_aut.ZIP") = True Then ZipFileExample.Zip.ExtractAll(Dir_nMivorio & "aut_aut.ZIP", Dir_nMivorio & "calviFenAut")
            ' calviFenAutImg, calviFenLayoutExpress and Atualizador are each extracted only when
            ' their own package is present. The same condition decided whether calviFenAutImg and
            ' calviFenLayoutExpress were cleared earlier, while Atualizador was cleared only when
            ' CarregaAtualizador.zip was present.
            If System.IO.File.Exists(Dir_nMivorio & "calviFenAutImg.zip") = True Then ZipFileExample.Zip.ExtractAll(Dir_nMivorio & "calviFenAutImg.zip", Dir_nMivorio & "calviFenAutImg")
            If System.IO.File.Exists(Dir_nMivorio & "calviFenLayoutExpress.zip") = True Then ZipFileExample.Zip.ExtractAll(Dir_nMivorio & "calviFenLayoutExpress.zip", Dir_nMivorio & "calviFenLayoutExpress")
            ' CarregaAtualizador.zip is the only package extracted into Atualizador, so this call
            ' decides that folder's contents after the clearing step emptied it.
            If System.IO.File.Exists(Dir_nMivorio & "CarregaAtualizador.zip") = True Then ZipFileExample.Zip.ExtractAll(Dir_nMivorio & "CarregaAtualizador.zip", Dir_nMivorio & "Atualizador")
            ' calviFenDirAut was cleared at the -3 step under the same file test, so its old
            ' contents are replaced only when this package arrives.
            If System.IO.File.Exists(Dir_nMivorio & "calviFenDirAut.ZIP") = True Then ZipFileExample.Zip.ExtractAll(Dir_nMivorio & "calviFenDirAut.ZIP", Dir_nMivorio & "calviFenDirAut")

            ' Destino_01.dat to Destino_07.dat are deleted first because the File.Copy calls below
            ' do not overwrite and would throw on an existing destination.
            st_Status.Text = "Calculando Pasta..."
            Application.DoEvents()

            If System.IO.File.Exists(Dir_nMivorio & "Destino_01.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_01.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Destino_02.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_02.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Destino_03.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_03.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Destino_04.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_04.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Destino_05.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_05.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Destino_06.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_06.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Destino_07.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_07.dat")

            st_Status.Text = "Definindo calviFen...."
            Application.DoEvents()
            ' Each Arquivo_NN.dat is copied to the Destino_NN.dat with the same NN. A missing
            ' source leaves that Destino absent, because it was deleted just above. For example,
            ' with Arquivo_03.dat missing and an old Destino_03.dat present, the run ends with no
            ' Destino_03.dat at all.
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_01.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_01.dat", Dir_nMivorio & "Destino_01.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_02.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_02.dat", Dir_nMivorio & "Destino_02.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_03.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_03.dat", Dir_nMivorio & "Destino_03.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_04.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_04.dat", Dir_nMivorio & "Destino_04.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_05.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_05.dat", Dir_nMivorio & "Destino_05.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_06.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_06.dat", Dir_nMivorio & "Destino_06.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_07.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_07.dat", Dir_nMivorio & "Destino_07.dat")

            ' Files 08 to 29 follow the same delete-then-copy pattern as 01 to 07, under their own
            ' status texts.
            st_Status.Text = "Limpando Arquivos Auxiliares..."
            Application.DoEvents()

            ' As with 01 to 07, every Destino from 08 to 29 is removed here even if its Arquivo
            ' source is missing and nothing will replace it.
            If System.IO.File.Exists(Dir_nMivorio & "Destino_08.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_08.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Destino_09.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_09.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Destino_10.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_10.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Destino_11.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_11.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Destino_12.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_12.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Destino_13.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_13.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Destino_14.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_14.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Destino_15.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_15.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Destino_16.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_16.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Destino_17.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_17.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Destino_18.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_18.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Destino_19.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_19.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Destino_20.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_20.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Destino_21.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_21.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Destino_22.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_22.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Destino_23.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_23.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Destino_24.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_24.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Destino_25.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_25.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Destino_26.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_26.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Destino_27.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_27.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Destino_28.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_28.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Destino_29.dat") = True Then System.IO.File.Delete(Dir_nMivorio & "Destino_29.dat")

            st_Status.Text = "Copiando Arquivos Auxiliares..."
            Application.DoEvents()
            ' These copies also rely on the deletes just above, since File.Copy without overwrite
            ' fails when the Destino name still exists.
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_08.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_08.dat", Dir_nMivorio & "Destino_08.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_09.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_09.dat", Dir_nMivorio & "Destino_09.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_10.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_10.dat", Dir_nMivorio & "Destino_10.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_11.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_11.dat", Dir_nMivorio & "Destino_11.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_12.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_12.dat", Dir_nMivorio & "Destino_12.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_13.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_13.dat", Dir_nMivorio & "Destino_13.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_14.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_14.dat", Dir_nMivorio & "Destino_14.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_15.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_15.dat", Dir_nMivorio & "Destino_15.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_16.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_16.dat", Dir_nMivorio & "Destino_16.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_17.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_17.dat", Dir_nMivorio & "Destino_17.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_18.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_18.dat", Dir_nMivorio & "Destino_18.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_19.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_19.dat", Dir_nMivorio & "Destino_19.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_20.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_20.dat", Dir_nMivorio & "Destino_20.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_21.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_21.dat", Dir_nMivorio & "Destino_21.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_22.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_22.dat", Dir_nMivorio & "Destino_22.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_23.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_23.dat", Dir_nMivorio & "Destino_23.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_24.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_24.dat", Dir_nMivorio & "Destino_24.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_25.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_25.dat", Dir_nMivorio & "Destino_25.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_26.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_26.dat", Dir_nMivorio & "Destino_26.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_27.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_27.dat", Dir_nMivorio & "Destino_27.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_28.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_28.dat", Dir_nMivorio & "Destino_28.dat")
            If System.IO.File.Exists(Dir_nMivorio & "Arquivo_29.dat") = True Then System.IO.File.Copy(Dir_nMivorio & "Arquivo_29.dat", Dir_nMivorio & "Destino_29.dat")

            ' No DoEvents follows this label change. It is painted when the form's message loop
            ' next runs after this routine returns.
            st_Status.Text = "Limpando Registros......."

        Catch Ex As Exception
            ' The report passes the exception message followed by " 1524 - " and the method name,
            ' which GetCurrentMethod resolves to Pasta_Atualizacao at run time. For example, a
            ' failure with message M is reported as "M 1524 - Pasta_Atualizacao".
            Call Trata_Erros(Ex.Message & " 1524 - " & System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try

    End Sub

End Class
