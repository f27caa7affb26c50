Imports Ionic.Zip

Namespace TAGI.Classes
''' <summary>
''' Each Using block packs one folder into its own self-extracting console executable. The blocks
''' run in order and nothing catches errors, so a failure stops the archives that come after it.
''' </summary>
Public Class CompressionDécompression
    'https://www.developpez.net/forums/d1601170/dotnet/langages/vb-net/dossier-compresse-zip-g-framework/
    Public Shared Sub Compression()
        Dim NomFichier = "U:\AGIW\9999.vallelor"

        'Compression du fichier 9999.exe
        Using zip1 As ZipFile = New ZipFile()
            ' The folder goes into the archive under its own last path segment, so extracting the
            ' executable rebuilds that folder rather than spreading its files loose.
            zip1.AddDirectory(NomFichier, System.IO.Path.GetFileName(NomFichier))
            zip1.Comment = "Fichiers compressés auto-extractibles."
            zip1.SaveSelfExtractor("U:\AGIW\9999.exe", SelfExtractorFlavor.ConsoleApplication)
        End Using

        'Compression du fichier Fichiers.exe
        Using zip1 As ZipFile = New ZipFile()
            ' The same variable is reused for each folder, so the source path and the archive name
            ' inside the file always match for that block.
            NomFichier = "U:\AGIW\Fichiers.vallelor"

            zip1.AddDirectory(NomFichier, System.IO.Path.GetFileName(NomFichier))
            zip1.Comment = "Fichiers compressés auto-extractibles."
            zip1.SaveSelfExtractor("U:\AGIW\Fichiers.exe", SelfExtractorFlavor.ConsoleApplication)
        End Using

        'Compression du fichier Logiciels.exe
        Using zip1 As ZipFile = New ZipFile()
            NomFichier = "U:\AGIW\LOGICIEL.VALLELOR"

            zip1.AddDirectory(NomFichier, System.IO.Path.GetFileName(NomFichier))
            zip1.Comment = "Fichiers compressés auto-extractibles."
            zip1.SaveSelfExtractor("U:\AGIW\Logiciels.exe", SelfExtractorFlavor.ConsoleApplication)
        End Using

        'Compression du fichier Aides.exe
        Using zip1 As ZipFile = New ZipFile()
            NomFichier = "U:\AGIW\Aides.vallelor"

            zip1.AddDirectory(NomFichier, System.IO.Path.GetFileName(NomFichier))
            zip1.Comment = "Fichiers compressés auto-extractibles."
            zip1.SaveSelfExtractor("U:\AGIW\Aides.exe", SelfExtractorFlavor.ConsoleApplication)
        End Using
    End Sub
End Class

End Namespace
