Imports IWshRuntimeLibrary

Namespace TAGI.Classes
Public Class Installation
    Public Shared Sub Installe()
        ' This string is passed as the sender when the download handler is called directly below,
        ' and the event arguments are left as Nothing.
        Dim Déclaration As Object = "modTélécharge"
        Dim e As EventArgs = Nothing

        Dim Répertoire As String = lecteurParDéfautVALLELOR
        If Répertoire = "" Then
            ' The drive is taken from the first four characters of the Programs folder path. Its
            ' text form ends in a backslash, such as C:\, so the folder name can be appended
            ' directly. It is cached in the shared field so that Raccourci builds the same paths.
            Répertoire = My.Computer.FileSystem.GetDriveInfo(Mid(My.Computer.FileSystem.SpecialDirectories.Programs, 1, 4)).ToString
            lecteurParDéfautVALLELOR = Répertoire
        End If
        Répertoire = Répertoire & "AGIW\"

        'Vérifie si le répertoire spécifié existe
        If Not My.Computer.FileSystem.DirectoryExists(Répertoire) Then
            'Répertoire n'existe pas, on le crée
            My.Computer.FileSystem.CreateDirectory(Répertoire)
        End If

        ' Installation runs only if the main executable is missing. Otherwise the user is warned,
        ' and End stops the whole application.
        If Not My.Computer.FileSystem.FileExists(Répertoire & "PGIAGI.EXE") Then
            'Evènement sera déclaré dans BtnStart
            FrmMain.ToolStripProgressBar1.Value = 10

            'Ajout des fichiers à télécharger
            Dim Serveur As String = ConfigurationManager.AppSettings("ServeurMaj")
            ' Five addresses are added, each after a carriage return. The ServeurMaj setting is
            ' joined to the file names with nothing between them, so it must end with a separator.
            frmTélécharge.txtFilesToDownload.Text += vbCr
            frmTélécharge.txtFilesToDownload.Text += Serveur & "version.txt"
            frmTélécharge.txtFilesToDownload.Text += vbCr
            frmTélécharge.txtFilesToDownload.Text += Serveur & "Fichiers.exe"
            frmTélécharge.txtFilesToDownload.Text += vbCr
            frmTélécharge.txtFilesToDownload.Text += Serveur & "Aides.exe"
            frmTélécharge.txtFilesToDownload.Text += vbCr
            frmTélécharge.txtFilesToDownload.Text += Serveur & "Logiciel.exe"
            frmTélécharge.txtFilesToDownload.Text += vbCr
            frmTélécharge.txtFilesToDownload.Text += Serveur & "9999.exe"
            ' The start handler is called directly as if its button had been clicked, and the form
            ' is closed once the call returns.
            frmTélécharge.BtnStart_click(Déclaration, e)
            frmTélécharge.Close()
        Else
            'Installation déjà effectuée
            MsgBox("Installation déjà effectuée." + vbCr + "Pour installer à nouveau, vous devez supprimer le répertoire VALLELOR", vbOKOnly + vbCritical, "Attention!")
            End
        End If
    End Sub
    Public Shared Sub Raccourci()
        Try
            ' Every path depends on lecteurParDéfautVALLELOR, which Installe sets. Each run
            ' overwrites the batch file.
            Using FICHIER_batch As System.IO.StreamWriter = New System.IO.StreamWriter(lecteurParDéfautVALLELOR & "AGIW\maj.bat")
                FICHIER_batch.WriteLine("echo off")
                ' The batch file copies the executable into the program folder, overwriting
                ' without asking. It then switches to the drive, for example C:, from the first
                ' two characters, moves into the data folder and starts the program from there.
                FICHIER_batch.WriteLine("xcopy " + lecteurParDéfautVALLELOR & "AGIW\PGIAGI.EXE" + " " & lecteurParDéfautVALLELOR & "AGIW\LOGICIEL.VALLELOR\PGIAGI.EXE /y")
                FICHIER_batch.WriteLine(Mid(lecteurParDéfautVALLELOR, 1, 2))
                FICHIER_batch.WriteLine("CD\AGIW\9999.VALLELOR")
                FICHIER_batch.WriteLine(lecteurParDéfautVALLELOR & "AGIW\LOGICIEL.VALLELOR\PGIAGI.EXE")
                FICHIER_batch.Close()
            End Using

            Dim Shell As New WshShell
            Dim raccourciBureau As WshShortcut

            'Crée un raccourci sur le bureau
            raccourciBureau = Shell.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\Logiciels VALLELOR.lnk")

            raccourciBureau.TargetPath = lecteurParDéfautVALLELOR & "AGIW\LOGICIEL.VALLELOR\PGIAGI.EXE"
            raccourciBureau.IconLocation = lecteurParDéfautVALLELOR & "\AGIW\LOGICIEL.VALLELOR\PGIAGI.EXE, 0"
            raccourciBureau.Description = "Démarre la comptabilité VALLELOR"
            ' The shortcut starts in the data folder, just like the batch file does.
            raccourciBureau.WorkingDirectory = lecteurParDéfautVALLELOR & "AGIW\9999.vallelor"

            raccourciBureau.Save()
        Catch ex As Exception
            ' Any failure, whether writing the batch file or saving the shortcut, is only shown to
            ' the user, with the main form's title.
            MessageBox.Show(ex.Message, FrmMain.Text)
        End Try
    End Sub
End Class
End Namespace
