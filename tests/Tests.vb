'Chaque travail passe par la fenêtre principale, comme au démarrage du programme
Public Class Tests
    ''' <summary>
    ''' A trailing slash is needed because the code under test joins the drive and "AGIW\" without a
    ''' separator.
    ''' </summary>
    Private ReadOnly Dossier As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & "/"
    ''' <summary>
    ''' This is the default instance that frmTélécharge updates, so the tests read the progress bar
    ''' from here.
    ''' </summary>
    Private ReadOnly Fenêtre As SetUpAGIW2.FrmMain = SetUpAGIW2.My.MyProject.Forms.FrmMain
    Private ReadOnly Fichiers As String() = {"version.txt", "Fichiers.exe", "Aides.exe", "Logiciel.exe", "9999.exe"}

    ''' <summary>
    ''' xUnit creates one instance per test, so each test gets its own temp folder.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Dossier)
        Fenêtre.Show()
    End Sub

    'Le serveur de mise à jour est le dossier (file:///) que nomme App.config
    Private Sub Installer(Lecteur As String)
        Dim Serveur = New Uri(ConfigurationManager.AppSettings("ServeurMaj")).LocalPath
        Directory.CreateDirectory(Serveur)
        For Each Fichier In Fichiers
            File.WriteAllText(Serveur & Fichier, "contenu " & Fichier)
        Next
        Fenêtre.txtLecteur.Text = Lecteur
        ' PerformClick runs the same Click handler a user would, synchronously, so the
        ' installation has finished when it returns.
        Fenêtre.BtnInstaller.PerformClick()
    End Sub

    <Fact>
    Public Sub Installe_TéléchargeLesCinqFichiers()
        Installer(Dossier)
        For Each Fichier In Fichiers
            Assert.Equal("contenu " & Fichier, File.ReadAllText(Dossier & "AGIW\" & Fichier))
        Next
        ' With five files the last step gives 10 + 90 * 5 \ 5 = 100.
        Assert.Equal(100, Fenêtre.ToolStripProgressBar1.Value)
    End Sub

    <Fact>
    Public Sub Raccourci_ÉcritMajBatEtLeRaccourci()
        Installer(Dossier)
        Dim Logiciel = Dossier & "AGIW\LOGICIEL.VALLELOR\PGIAGI.EXE"
        ' Mid(Dossier, 1, 2) is the drive letter with its colon, such as "C:", the line that
        ' switches drives in the batch file.
        Assert.Equal({"echo off", "xcopy " & Dossier & "AGIW\PGIAGI.EXE " & Logiciel & " /y", Mid(Dossier, 1, 2), "CD\AGIW\9999.VALLELOR", Logiciel},
                     File.ReadAllLines(Dossier & "AGIW\maj.bat"))
        ' Save writes the target, icon, description and working directory one per line, so index 0
        ' is the target and index 3 is the working directory.
        Dim Raccourci = File.ReadAllLines(SpecialDirectories.Desktop & "\Logiciels VALLELOR.lnk")
        Assert.Equal(Logiciel, Raccourci(0))
        Assert.Equal(Dossier & "AGIW\9999.vallelor", Raccourci(3))
    End Sub

    'Sans lecteur, fichiers, maj.bat et raccourci vont sur le lecteur du dossier des programmes
    <Fact>
    Public Sub Installe_SansLecteur_InstalleSurLeLecteurDesProgrammes()
        ' For example, "C:\" when the programs folder is on C.
        Dim Lecteur = Path.GetPathRoot(SpecialDirectories.Programs)
        Installer("")
        Assert.True(File.Exists(Lecteur & "AGIW\version.txt"))
        Assert.True(File.Exists(Lecteur & "AGIW\maj.bat"))
        Assert.Equal(Lecteur & "AGIW\LOGICIEL.VALLELOR\PGIAGI.EXE", File.ReadAllLines(SpecialDirectories.Desktop & "\Logiciels VALLELOR.lnk")(0))
    End Sub

    <Fact>
    Public Sub Compression_FaitLesQuatreArchives()
        Directory.SetCurrentDirectory(Dossier)
        Dim Sources = {"9999.vallelor", "Fichiers.vallelor", "LOGICIEL.VALLELOR", "Aides.vallelor"}
        For Each Source In Sources
            Directory.CreateDirectory("U:\AGIW\" & Source)
            File.WriteAllText("U:\AGIW\" & Source & "/f.txt", Source)
        Next
        Fenêtre.BtnCompression.PerformClick()
        ' These names match Sources by index, so LOGICIEL.VALLELOR is expected inside
        ' Logiciels.exe.
        Dim Archives = {"9999", "Fichiers", "Logiciels", "Aides"}
        For i = 0 To 3
            ' Each archive is opened as a zip. The source file is expected under the entry path
            ' "AGIW/<source>/f.txt".
            Using Zip = ZipFile.Read("U:\AGIW\" & Archives(i) & ".exe"), Lecteur As New StreamReader(Zip("AGIW/" & Sources(i) & "/f.txt").OpenReader())
                Assert.Equal(Sources(i), Lecteur.ReadToEnd())
            End Using
        Next
    End Sub
End Class
