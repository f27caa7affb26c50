''' <summary>
''' Main window that takes a drive path for the install and starts either the install or the archive
''' compression. The Installer button stores the typed drive in lecteurParDéfautVALLELOR and then
''' calls Installe and Raccourci in that order. Its progress bar is also moved by frmTélécharge
''' through the FrmMain default instance.
''' </summary>
Public Class FrmMain
    Inherits Form

    Friend WithEvents txtLecteur As New TextBox With {.Left = 130, .Top = 12, .Width = 140}
    Friend WithEvents BtnInstaller As New Button With {.Text = "Installer", .Left = 12, .Top = 45, .Width = 120}
    Friend WithEvents BtnCompression As New Button With {.Text = "Compresser", .Left = 150, .Top = 45, .Width = 120}
    Friend WithEvents ToolStripProgressBar1 As New ToolStripProgressBar
    Friend WithEvents StatusStrip1 As New StatusStrip

    Public Sub New()
        Text = "Installation VALLELOR"
        Controls.Add(New Label With {.Text = "Lecteur VALLELOR :", .Left = 12, .Top = 15, .Width = 115})
        StatusStrip1.Items.Add(ToolStripProgressBar1)
        Controls.AddRange({txtLecteur, BtnInstaller, BtnCompression, StatusStrip1})
    End Sub

    Private Sub BtnInstaller_Click(sender As Object, e As EventArgs) Handles BtnInstaller.Click
        ' The drive must be stored before Installe runs, because frmTélécharge builds each
        ' download path from this variable.
        lecteurParDéfautVALLELOR = txtLecteur.Text
        TAGI.Classes.Installation.Installe()
        TAGI.Classes.Installation.Raccourci()
    End Sub

    Private Sub BtnCompression_Click(sender As Object, e As EventArgs) Handles BtnCompression.Click
        TAGI.Classes.CompressionDécompression.Compression()
    End Sub
End Class
