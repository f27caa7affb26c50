''' <summary>
''' Form where the user pastes one address per line. The Start button downloads each one into the
''' AGIW folder of the chosen drive and reports progress on the main window's bar.
''' </summary>
Public Class frmTélécharge
    Inherits Form

    Friend WithEvents txtFilesToDownload As New TextBox With {.Multiline = True, .Dock = DockStyle.Fill}
    Friend WithEvents BtnStart As New Button With {.Text = "Télécharger", .Dock = DockStyle.Bottom}

    Public Sub New()
        Controls.AddRange({txtFilesToDownload, BtnStart})
    End Sub

    'Télécharge chaque adresse dans <lecteur>AGIW\ et fait avancer la barre de 10 à 100
    Public Sub BtnStart_click(sender As Object, e As EventArgs) Handles BtnStart.Click
        ' Splitting on CR and LF separately and dropping empty entries keeps a CRLF line break
        ' from producing blank addresses.
        Dim Adresses = txtFilesToDownload.Text.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Using Client As New System.Net.WebClient
            For i = 1 To Adresses.Length
                ' The drive is joined by plain concatenation, so it must end with a separator,
                ' such as "D:\".
                Client.DownloadFile(Adresses(i - 1), lecteurParDéfautVALLELOR & "AGIW\" & IO.Path.GetFileName(Adresses(i - 1)))
                ' Multiplication binds before integer division, so with 5 addresses and i = 2 the
                ' value is 180 \ 5 + 10 = 46, and the last file gives 100. With no addresses the
                ' bar is left unchanged.
                FrmMain.ToolStripProgressBar1.Value = 10 + 90 * i \ Adresses.Length
                ' The loop runs on the UI thread, so the window is repainted explicitly after each
                ' file.
                FrmMain.Refresh()
            Next
        End Using
    End Sub
End Class
