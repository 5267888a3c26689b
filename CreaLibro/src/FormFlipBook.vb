' Converts a chosen PDF into a self-contained HTML page-flip book, then copies that book into a
' new folder. Picking a PDF rasterizes every page with Magick.NET into pag/pagN.jpg and records
' the page count. The build button is enabled only once there are at least two pages and an
' existing destination folder. Building creates an unused libroN folder, saves each page in two
' sizes, copies fixed CSS, image and script assets, fills the HTML and CSS templates, and draws a
' thumbnail strip. Form fields carry the paths, count and flags between the handlers, and all work
' runs on the UI thread with DoEvents keeping the labels repainting.
Imports ImageMagick
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.IO
Public Class FormFlipBook
    ''' <summary>
    ''' Number of pages written by the last PDF read, numbered pag1.jpg to pagN.jpg; set to 0 when a
    ''' read fails, and it drives every page loop of the build.
    ''' </summary>
    Dim QuanteImmagini As Integer = 0
    Dim NomeFileSorgente As String = ""
    ''' <summary>
    ''' Folder holding the rasterized pages; the build reads from it and never writes to it.
    ''' </summary>
    Dim NomeCartellaImmaginiSorgente As String = My.Application.Info.DirectoryPath & "/pag/"
    Dim NomeCartellaDestinazione As String = ""
    Dim NomeCartellaImmaginiDestinazione As String = ""
    ''' <summary>
    ''' Readiness flags, combined in ControllaColoreLabelInformazioni to enable the build button.
    ''' </summary>
    Dim SorgenteOk As Boolean = False
    Dim DestinazioneOk As Boolean = False
    ''' <summary>
    ''' A double quote character, used to build the HTML attribute values in CreaIndice and to
    ''' quote the video's path for the player.
    ''' </summary>
    Dim Virgolette As String = Chr(34)
    ''' <summary>
    ''' Full path of the chosen MP3 and its bare file name; an empty full path means the book has no
    ''' music.
    ''' </summary>
    Dim NomeFileMusica As String = ""
    Dim NomeFileMusicaSenzaPercorso As String = ""
    ''' <summary>
    ''' Book output folder with a trailing slash, set by ButtonAvvia_Click before any Crea or Copia
    ''' method runs, which all build their paths on it.
    ''' </summary>
    Dim NomeCartellaLibro As String = ""
    Dim ColoreSfondoImmaginiA4 As Color = System.Drawing.Color.Ivory
    ''' <summary>
    ''' One Process object is reused for every video launch; CaricaFileConParametriERimaniInAttesa
    ''' closes it before starting it again.
    ''' </summary>
    Dim MioProcesso As New Process()

    ''' <summary>
    ''' Prepares the working folders at startup, so the pag and temp paths used later always exist.
    ''' </summary>
    Private Sub FormFlipBook_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        LabelColore.BackColor = ColorTranslator.FromHtml("#C2CC79")
        If Not Directory.Exists(My.Application.Info.DirectoryPath & "/temp/") Then
            Directory.CreateDirectory(My.Application.Info.DirectoryPath & "/temp/")
        End If


        If Not Directory.Exists(My.Application.Info.DirectoryPath & "/pag/") Then
            Directory.CreateDirectory(My.Application.Info.DirectoryPath & "/pag/")
        End If

        ' Leftover files from earlier runs are removed from temp; a file that cannot be deleted,
        ' for example because it is locked, is skipped silently.
        Dim di As New DirectoryInfo(My.Application.Info.DirectoryPath & "/temp/")
        For Each file As FileInfo In di.GetFiles("*.*", SearchOption.TopDirectoryOnly)
            Try
                System.IO.File.Delete(file.FullName)
            Catch ex As Exception
            End Try
        Next
        ' Magick.NET writes its intermediate files into the folder that was just cleared, which
        ' must already exist at this point.
        MagickNET.SetTempDirectory(My.Application.Info.DirectoryPath & "/temp/")

    End Sub


    ''' <summary>
    ''' Reads a PDF into page images; on cancel nothing changes and the flags keep their earlier
    ''' values.
    ''' </summary>
    Private Sub ButtonIndirizzoSorgente_Click(sender As Object, e As EventArgs) Handles ButtonIndirizzoSorgente.Click
        Dim nf As New OpenFileDialog

        nf.Multiselect = False
        nf.Filter = "*.pdf|*.pdf"
        If nf.ShowDialog = Windows.Forms.DialogResult.OK Then
            LabelInformazioni.BackColor = Color.Yellow
            LabelInformazioni.Text = "Sto leggendo il PDF; attendi per favore."
            My.Application.DoEvents()
            ' Old pages are deleted first so that a longer earlier PDF leaves no stale pagN.jpg
            ' behind; CreaPreview tests File.Exists for the page after each even one and would
            ' otherwise pick them up.
            Dim di As New DirectoryInfo(My.Application.Info.DirectoryPath & "/pag/")
            For Each file As FileInfo In di.GetFiles("*.*", SearchOption.TopDirectoryOnly)
                Try
                    System.IO.File.Delete(file.FullName)
                Catch ex As Exception
                End Try
            Next
            NomeFileSorgente = nf.FileName
            LabelNomePDF.Text = NomeFileSorgente
            My.Application.DoEvents()
            'leggifile

            Dim settings As MagickReadSettings = New MagickReadSettings()
            ' 96 dpi sets the rasterization resolution of each PDF page before the pages are
            ' resized for the book.
            settings.Density = New Density(96, 96)
            Try
                Using images As MagickImageCollection = New MagickImageCollection()
                    QuanteImmagini = 0
                    images.Read(NomeFileSorgente, settings)
                    For Each image In images
                        image.Format = MagickFormat.Jpeg
                        QuanteImmagini += 1
                        ' Pages are numbered from 1 in reading order, so an 8-page PDF gives
                        ' pag1.jpg through pag8.jpg.
                        image.Write(My.Application.Info.DirectoryPath & "/pag/pag" & QuanteImmagini.ToString.Trim & ".jpg")
                        LabelInformazioni.Text = "Sto processando la pagina n. " & QuanteImmagini.ToString.Trim & ". Attendi per favore."
                        My.Application.DoEvents()
                    Next
                End Using
                LabelInformazioni.Text = "Il giornalino avrà " & QuanteImmagini.ToString.Trim & " pagine."
                LabelInformazioni.BackColor = Color.LightSeaGreen
            Catch ex As Exception
                ' A damaged PDF, or no Ghostscript, leaves no usable pages.
                QuanteImmagini = 0
                LabelInformazioni.Text = "Non riesco a leggere il PDF - operazione interrotta"
            End Try
        End If
        ' Only a PDF with at least two pages marks the source as ready; the flag is recomputed
        ' after every read, so a shorter or unreadable PDF disables the build again.
        SorgenteOk = QuanteImmagini > 1
        ControllaColoreLabelInformazioni()
    End Sub


    ''' <summary>
    ''' Enables the build only when both the source and the destination are ready, and hides the
    ''' progress label from any earlier build; the info label's colour set by the PDF read is
    ''' overwritten here.
    ''' </summary>
    Private Sub ControllaColoreLabelInformazioni()
        LabelStoRealizzando.Visible = False
        If SorgenteOk And DestinazioneOk Then
            LabelInformazioni.BackColor = Color.LightGreen
            ButtonAvvia.Enabled = True
        Else
            LabelInformazioni.BackColor = Color.WhiteSmoke
            ButtonAvvia.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' A cancelled dialog keeps the previous path, and the flag is then recomputed from it; at
    ''' startup the path is empty, so Directory.Exists makes the flag False.
    ''' </summary>
    Private Sub ButtonIndirizzoDestinazione_Click(sender As Object, e As EventArgs) Handles ButtonIndirizzoDestinazione.Click
        Dim nc As New FolderBrowserDialog()
        nc.Description = "Seleziona la cartella dove verr" & ChrW(224) & " realizzto il libro"
        nc.ShowNewFolderButton = True
        Dim risultato As DialogResult = nc.ShowDialog()
        If (risultato = Windows.Forms.DialogResult.OK) Then
            NomeCartellaDestinazione = nc.SelectedPath
            LabelIndirizzoDestinazione.Text = NomeCartellaDestinazione
        End If
        DestinazioneOk = Directory.Exists(NomeCartellaDestinazione)
        ControllaColoreLabelInformazioni()
    End Sub

    ''' <summary>
    ''' Runs the whole build; any exception in a step stops the remaining steps and turns the
    ''' progress label red, leaving a partly filled libroN folder.
    ''' </summary>
    Private Sub ButtonAvvia_Click(sender As Object, e As EventArgs) Handles ButtonAvvia.Click
        LabelStoRealizzando.BackColor = Color.Yellow
        LabelStoRealizzando.Visible = True
        ' Disabled during the build because DoEvents lets clicks through, and a second click would
        ' start a nested build.
        ButtonAvvia.Enabled = False
        My.Application.DoEvents()


        Try
            ' Searches libro1, libro2 and so on for the first name not in use, so earlier books
            ' are never touched and the File.Copy calls, which do not overwrite, find no existing
            ' targets.
            Dim NumeroLibro As Integer = 1
            NomeCartellaLibro = NomeCartellaDestinazione & "/libro" & NumeroLibro.ToString.Trim & "/"
            While Directory.Exists(NomeCartellaLibro)
                NumeroLibro += 1
                NomeCartellaLibro = NomeCartellaDestinazione & "/libro" & NumeroLibro.ToString.Trim & "/"
            End While
            System.IO.Directory.CreateDirectory(NomeCartellaLibro)

            NomeCartellaImmaginiDestinazione = NomeCartellaLibro & "pagine/"
            System.IO.Directory.CreateDirectory(NomeCartellaImmaginiDestinazione)
            ' CopiaCSS has to run before CreaCSS, because it creates the css folder that libro.css
            ' is written into; CreaPreview needs the pagine folder created above.
            CreaPagine()
            CopiaCSS()
            CopiaImg()
            CopiaJs()
            CreaIndice()
            CreaCSS()
            CreaPreview()
            LabelStoRealizzando.Text = "Libro terminato"
            LabelStoRealizzando.BackColor = Color.LightGreen
        Catch ex As Exception
            LabelStoRealizzando.BackColor = Color.OrangeRed
            LabelStoRealizzando.Text = LabelStoRealizzando.Text & "- errore nell'esecuzione - operazione interrotta"
        End Try

        My.Application.DoEvents()
        ButtonAvvia.Enabled = True
    End Sub


    ''' <summary>
    ''' Draws one 90-pixel-wide JPEG of thumbnails laid out like an open book: page 1 alone at the
    ''' top left, then rows holding an even page on the left and the following odd page at x = 45.
    ''' </summary>
    Private Sub CreaPreview()
        Dim TestoDaScrivere As String = "Sto realizzando l'anteprima dell'indice." & vbCrLf
        TestoDaScrivere &= "Potrei impiegare alcuni minuti" & vbCrLf
        LabelStoRealizzando.Text = TestoDaScrivere
        My.Application.DoEvents()
        Dim altezzaTotale As Integer
        ' The division yields a Double, and converting it to Integer rounds half to even: 5 pages
        ' give 2.5 → 2, plus 1 = 3 rows of 61 pixels, a height of 183; 7 pages give 3.5 → 4, plus
        ' 1 = 5 rows.
        Dim NumeroImmaginiDaMettere As Integer = (QuanteImmagini / 2) + 1
        Dim Contatore As Integer
        Dim altezza As Integer
        altezzaTotale = 61 * NumeroImmaginiDaMettere

        Dim larghezzaTotale As Integer = 90

        Dim bitmap As New Bitmap(larghezzaTotale, altezzaTotale)
        Dim grafico As Graphics = Graphics.FromImage(bitmap)
        ' The cover thumbnail, 45 wide and 61 tall, fills the first row on its own.
        Dim mioImage As Image = Image.FromFile(NomeCartellaImmaginiSorgente & "/pag1.jpg")
        ' Each page and its thumbnail are released once drawn, and the preview once saved.
        Using Miniatura As Image = RidimensionaImmagine(mioImage, 61, 45)
            grafico.DrawImage(Miniatura, New Point(0, 0))
        End Using
        mioImage.Dispose()

        Contatore = 0
        ' Row Contatore holds pages x and x + 1; with 5 pages, x = 2 puts pages 2 and 3 in row 1
        ' and x = 4 puts pages 4 and 5 in row 2.
        For x As Integer = 2 To QuanteImmagini Step 2
            Contatore += 1
            mioImage = System.Drawing.Image.FromFile(NomeCartellaImmaginiSorgente & "/pag" & x.ToString.Trim & ".jpg")
            altezza = Contatore * 61
            Using Miniatura As Image = RidimensionaImmagine(mioImage, 61, 45)
                grafico.DrawImage(Miniatura, New Point(0, altezza))
            End Using
            mioImage.Dispose()
            ' An even last page has no right-hand partner, so its row keeps only the left
            ' thumbnail.
            If System.IO.File.Exists(NomeCartellaImmaginiSorgente & "/pag" & (x + 1).ToString.Trim & ".jpg") Then
                mioImage = System.Drawing.Image.FromFile(NomeCartellaImmaginiSorgente & "/pag" & (x + 1).ToString.Trim & ".jpg")
                Using Miniatura As Image = RidimensionaImmagine(mioImage, 61, 45)
                    grafico.DrawImage(Miniatura, New Point(45, altezza))
                End Using
                mioImage.Dispose()
            End If
        Next
        ' The preview is saved into the pagine folder beside the page images.
        bitmap.Save(NomeCartellaImmaginiDestinazione & "preview.jpg", System.Drawing.Imaging.ImageFormat.Jpeg)
        grafico.Dispose()
        bitmap.Dispose()


    End Sub
    ''' <summary>
    ''' Writes css/libro.css from the libro2.txt template, replacing only the line whose trimmed
    ''' text matches the marker exactly.
    ''' </summary>
    Private Sub CreaCSS()
        Dim linee As String() = System.IO.File.ReadAllLines(My.Application.Info.DirectoryPath & "/system/modificare/libro2.txt")
        For riga As Integer = 0 To linee.Count - 1
            Dim TestoDaScrivere As String = "Sto realizzando il libro." & vbCrLf
            TestoDaScrivere &= "Libro.css" & vbCrLf

            ' The background colour comes from LabelColore; the default #C2CC79 gives the line
            ' "background-color:#C2CC79;". Every other line is copied unchanged and is also echoed
            ' into the progress label.
            If linee(riga).Trim = "background-color: #C2CC79; // modificare" Then
                linee(riga) = "background-color:" & ColorTranslator.ToHtml(LabelColore.BackColor) & ";"
            End If
            TestoDaScrivere &= linee(riga)
            LabelStoRealizzando.Text = TestoDaScrivere
            My.Application.DoEvents()
        Next

        System.IO.File.WriteAllLines(NomeCartellaLibro & "css/libro.css", linee)
    End Sub
    ''' <summary>
    ''' Writes libro.html from the libro1.txt template, filling two marker lines and copying all
    ''' other lines unchanged.
    ''' </summary>
    Private Sub CreaIndice()
        Dim linee As String() = System.IO.File.ReadAllLines(My.Application.Info.DirectoryPath & "/system/modificare/libro1.txt")
        For riga As Integer = 0 To linee.Count - 1
            Dim TestoDaScrivere As String = "Sto realizzando il libro." & vbCrLf
            TestoDaScrivere &= "Libro.html" & vbCrLf

            ' The page count goes into the script setting, so a 12-page PDF gives "pages: 12,".
            If linee(riga).Trim = "pages: 0, //modifica" Then
                linee(riga) = "pages: " & QuanteImmagini.ToString.Trim & ","
            End If
            ' With music chosen, the MP3 is copied into a new musica folder and an autoplaying
            ' audio element takes the marker's place; without music the marker line becomes empty.
            If linee(riga).Trim = "//inseriscimusica" Then
                If NomeFileMusica.Trim > "" Then
                    System.IO.Directory.CreateDirectory(NomeCartellaLibro & "musica")
                    ' The copy keeps the bare file name, which is the same name the audio
                    ' element's src points to.
                    System.IO.File.Copy(NomeFileMusica, NomeCartellaLibro & "musica/" & NomeFileMusicaSenzaPercorso)
                    linee(riga) = "<div class=" & Virgolette & "musica" & Virgolette & "><audio autoplay controls src=" & Virgolette & "musica/" & NomeFileMusicaSenzaPercorso & Virgolette & " ></audio></div>"
                    TestoDaScrivere &= linee(riga)
                    LabelStoRealizzando.Text = TestoDaScrivere
                    My.Application.DoEvents()
                Else
                    linee(riga) = ""
                End If
            End If

        Next

        System.IO.File.WriteAllLines(NomeCartellaLibro & "libro.html", linee)
    End Sub
    ''' <summary>
    ''' Copies a fixed list of script files from system/js into the book's js folder; a missing
    ''' source file throws and ends the build.
    ''' </summary>
    Private Sub CopiaJs()
        Dim cartellaorigineJS As String = My.Application.Info.DirectoryPath & "/system/js/"
        Dim cartelladestinazioneJs As String = NomeCartellaLibro & "js/"
        System.IO.Directory.CreateDirectory(cartelladestinazioneJs)
        Dim nf As String = "compress.sh"
        Dim TestoDaScrivere As String = "Sto realizzando il libro." & vbCrLf
        TestoDaScrivere &= nf
        LabelStoRealizzando.Text = TestoDaScrivere
        My.Application.DoEvents()
        System.IO.File.Copy(cartellaorigineJS & nf, cartelladestinazioneJs & nf)

        nf = "libro.js"
        TestoDaScrivere = "Sto realizzando il libro." & vbCrLf
        TestoDaScrivere &= nf
        LabelStoRealizzando.Text = TestoDaScrivere
        My.Application.DoEvents()
        System.IO.File.Copy(cartellaorigineJS & nf, cartelladestinazioneJs & nf)

        nf = "hash.js"
        TestoDaScrivere = "Sto realizzando il libro." & vbCrLf
        TestoDaScrivere &= nf
        LabelStoRealizzando.Text = TestoDaScrivere
        My.Application.DoEvents()
        System.IO.File.Copy(cartellaorigineJS & nf, cartelladestinazioneJs & nf)

        nf = "jgestures.min.js"
        TestoDaScrivere = "Sto realizzando il libro." & vbCrLf
        TestoDaScrivere &= nf
        LabelStoRealizzando.Text = TestoDaScrivere
        My.Application.DoEvents()
        System.IO.File.Copy(cartellaorigineJS & nf, cartelladestinazioneJs & nf)

        nf = "jGestures-license.txt"
        TestoDaScrivere = "Sto realizzando il libro." & vbCrLf
        TestoDaScrivere &= nf
        LabelStoRealizzando.Text = TestoDaScrivere
        My.Application.DoEvents()
        System.IO.File.Copy(cartellaorigineJS & nf, cartelladestinazioneJs & nf)

        nf = "jquery.min.1.7.js"
        TestoDaScrivere = "Sto realizzando il libro." & vbCrLf
        TestoDaScrivere &= nf
        LabelStoRealizzando.Text = TestoDaScrivere
        My.Application.DoEvents()
        System.IO.File.Copy(cartellaorigineJS & nf, cartelladestinazioneJs & nf)

        nf = "jquery.mousewheel.min.js"
        TestoDaScrivere = "Sto realizzando il libro." & vbCrLf
        TestoDaScrivere &= nf
        LabelStoRealizzando.Text = TestoDaScrivere
        My.Application.DoEvents()
        System.IO.File.Copy(cartellaorigineJS & nf, cartelladestinazioneJs & nf)

        nf = "jquery-ui-1.8.20.custom.min.js"
        TestoDaScrivere = "Sto realizzando il libro." & vbCrLf
        TestoDaScrivere &= nf
        LabelStoRealizzando.Text = TestoDaScrivere
        My.Application.DoEvents()
        System.IO.File.Copy(cartellaorigineJS & nf, cartelladestinazioneJs & nf)

        nf = "modernizr.2.5.3.min.js"
        TestoDaScrivere = "Sto realizzando il libro." & vbCrLf
        TestoDaScrivere &= nf
        LabelStoRealizzando.Text = TestoDaScrivere
        My.Application.DoEvents()
        System.IO.File.Copy(cartellaorigineJS & nf, cartelladestinazioneJs & nf)

        nf = "scissor.js"
        TestoDaScrivere = "Sto realizzando il libro." & vbCrLf
        TestoDaScrivere &= nf
        LabelStoRealizzando.Text = TestoDaScrivere
        My.Application.DoEvents()
        System.IO.File.Copy(cartellaorigineJS & nf, cartelladestinazioneJs & nf)

        nf = "scissor.min.js"
        TestoDaScrivere = "Sto realizzando il libro." & vbCrLf
        TestoDaScrivere &= nf
        LabelStoRealizzando.Text = TestoDaScrivere
        My.Application.DoEvents()
        System.IO.File.Copy(cartellaorigineJS & nf, cartelladestinazioneJs & nf)

        nf = "screenfull.js"
        TestoDaScrivere = "Sto realizzando il libro." & vbCrLf
        TestoDaScrivere &= nf
        LabelStoRealizzando.Text = TestoDaScrivere
        My.Application.DoEvents()
        System.IO.File.Copy(cartellaorigineJS & nf, cartelladestinazioneJs & nf)

        nf = "turn.html4.js"
        TestoDaScrivere = "Sto realizzando il libro." & vbCrLf
        TestoDaScrivere &= nf
        LabelStoRealizzando.Text = TestoDaScrivere
        My.Application.DoEvents()
        System.IO.File.Copy(cartellaorigineJS & nf, cartelladestinazioneJs & nf)

        nf = "turn.html4.min.js"
        TestoDaScrivere = "Sto realizzando il libro." & vbCrLf
        TestoDaScrivere &= nf
        LabelStoRealizzando.Text = TestoDaScrivere
        My.Application.DoEvents()
        System.IO.File.Copy(cartellaorigineJS & nf, cartelladestinazioneJs & nf)

        nf = "turn.js"
        TestoDaScrivere = "Sto realizzando il libro." & vbCrLf
        TestoDaScrivere &= nf
        LabelStoRealizzando.Text = TestoDaScrivere
        My.Application.DoEvents()
        System.IO.File.Copy(cartellaorigineJS & nf, cartelladestinazioneJs & nf)

        nf = "turn.min.js"
        TestoDaScrivere = "Sto realizzando il libro." & vbCrLf
        TestoDaScrivere &= nf
        LabelStoRealizzando.Text = TestoDaScrivere
        System.IO.File.Copy(cartellaorigineJS & nf, cartelladestinazioneJs & nf)

        nf = "zoom.js"
        TestoDaScrivere = "Sto realizzando il libro." & vbCrLf
        TestoDaScrivere &= nf
        LabelStoRealizzando.Text = TestoDaScrivere
        My.Application.DoEvents()
        System.IO.File.Copy(cartellaorigineJS & nf, cartelladestinazioneJs & nf)

        nf = "zoom.min.js"
        TestoDaScrivere = "Sto realizzando il libro." & vbCrLf
        TestoDaScrivere &= nf
        LabelStoRealizzando.Text = TestoDaScrivere
        My.Application.DoEvents()
        System.IO.File.Copy(cartellaorigineJS & nf, cartelladestinazioneJs & nf)
    End Sub


    ''' <summary>
    ''' Copies the fixed set of interface images into the book's img folder, which is created first.
    ''' </summary>
    Private Sub CopiaImg()
        Dim cartellaorigineImg As String = My.Application.Info.DirectoryPath & "/system/img/"
        Dim cartelladestinazioneImg As String = NomeCartellaLibro & "img/"
        System.IO.Directory.CreateDirectory(cartelladestinazioneImg)
        Dim nf As String = "favicon.png"
        Dim TestoDaScrivere As String = "Sto realizzando il libro." & vbCrLf
        TestoDaScrivere &= nf
        LabelStoRealizzando.Text = TestoDaScrivere
        My.Application.DoEvents()
        System.IO.File.Copy(cartellaorigineImg & nf, cartelladestinazioneImg & nf)

        nf = "frecce.png"
        TestoDaScrivere = "Sto realizzando il libro." & vbCrLf
        TestoDaScrivere &= nf
        LabelStoRealizzando.Text = TestoDaScrivere
        My.Application.DoEvents()
        System.IO.File.Copy(cartellaorigineImg & nf, cartelladestinazioneImg & nf)

        nf = "fs.png"
        TestoDaScrivere = "Sto realizzando il libro." & vbCrLf
        TestoDaScrivere &= nf
        LabelStoRealizzando.Text = TestoDaScrivere
        My.Application.DoEvents()
        System.IO.File.Copy(cartellaorigineImg & nf, cartelladestinazioneImg & nf)

        nf = "loader.gif"
        TestoDaScrivere = "Sto realizzando il libro." & vbCrLf
        TestoDaScrivere &= nf
        LabelStoRealizzando.Text = TestoDaScrivere
        My.Application.DoEvents()
        System.IO.File.Copy(cartellaorigineImg & nf, cartelladestinazioneImg & nf)

        nf = "zoom-icons.png"
        TestoDaScrivere = "Sto realizzando il libro." & vbCrLf
        TestoDaScrivere &= nf
        LabelStoRealizzando.Text = TestoDaScrivere
        My.Application.DoEvents()
        System.IO.File.Copy(cartellaorigineImg & nf, cartelladestinazioneImg & nf)

    End Sub
    ''' <summary>
    ''' Copies the two jQuery UI stylesheets into a new css folder that CreaCSS later writes into.
    ''' </summary>
    Private Sub CopiaCSS()
        Dim cartellaorigineCSS As String = My.Application.Info.DirectoryPath & "/system/css/"
        Dim cartelladestinazioneCSS As String = NomeCartellaLibro & "css/"
        System.IO.Directory.CreateDirectory(cartelladestinazioneCSS)
        Dim nf As String = "jquery.ui.css"
        Dim TestoDaScrivere As String = "Sto realizzando il libro." & vbCrLf
        TestoDaScrivere &= nf
        LabelStoRealizzando.Text = TestoDaScrivere
        My.Application.DoEvents()
        System.IO.File.Copy(cartellaorigineCSS & nf, cartelladestinazioneCSS & nf)

        nf = "jquery.ui.html4.css"
        TestoDaScrivere = "Sto realizzando il libro." & vbCrLf
        TestoDaScrivere &= nf
        LabelStoRealizzando.Text = TestoDaScrivere
        My.Application.DoEvents()
        System.IO.File.Copy(cartellaorigineCSS & nf, cartelladestinazioneCSS & nf)

    End Sub

    ''' <summary>
    ''' Saves two sizes of every page into pagine as N.jpg and N-large.jpg, numbered as the source
    ''' files are.
    ''' </summary>
    Private Sub CreaPagine()
        Dim mioImage As Image
        Dim Pagina As Image
        Dim PaginaGrande As Image
        For x As Integer = 1 To QuanteImmagini
            LabelStoRealizzando.Text = "Sto realizzando la pagina" & x.ToString
            My.Application.DoEvents()
            mioImage = System.Drawing.Image.FromFile(NomeCartellaImmaginiSorgente & "/pag" & x.ToString.Trim & ".jpg")
            ' The arguments are height first: this page is 460 wide and 650 tall.
            Pagina = RidimensionaImmagine(mioImage, 650, 460)
            Pagina.Save(NomeCartellaImmaginiDestinazione & x.ToString.Trim & ".jpg", System.Drawing.Imaging.ImageFormat.Jpeg)

            ' The large version is 1025 wide and 1450 tall, stretched from the same source image.
            PaginaGrande = RidimensionaImmagine(mioImage, 1450, 1025)
            PaginaGrande.Save(NomeCartellaImmaginiDestinazione & x.ToString.Trim & "-large.jpg", System.Drawing.Imaging.ImageFormat.Jpeg)
            ' Released at once, so memory does not pile up over many pages and pagN.jpg is unlocked.
            mioImage.Dispose()
            Pagina.Dispose()
            PaginaGrande.Dispose()

        Next
    End Sub

    ''' <summary>
    ''' Height comes before width here, the reverse of the Bitmap constructor. The call (img, 650,
    ''' 460) gives a page 460 wide and 650 tall, and (img, 61, 45) a thumbnail 45 wide and 61 tall.
    ''' The page is stretched to fill the box, so its aspect ratio is not kept. The result is a new
    ''' 24-bit RGB bitmap (libgdiplus, under Mono, cannot draw on a 16-bit RGB555 one).
    ''' </summary>
    Private Function RidimensionaImmagine(ByVal image As Image, ByVal Altezza As Integer, ByVal Larghezza As Integer) As Image

        ' The caller owns the returned bitmap and must dispose it; the source image is left open
        ' for further resizes.
        Dim result As Image = New Bitmap(Larghezza, Altezza, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
        Using grafico As Graphics = Graphics.FromImage(result)
            grafico.InterpolationMode = InterpolationMode.HighQualityBicubic
            grafico.DrawImage(image, 0, 0, Larghezza, Altezza)
        End Using
        Return result
    End Function

    ''' <summary>
    ''' The chosen colour is kept only as the label's background, where CreaCSS reads it.
    ''' </summary>
    Private Sub ButtonColore_Click(sender As Object, e As EventArgs) Handles ButtonColore.Click
        Dim ColorDialog1 As New ColorDialog()
        ColorDialog1.AllowFullOpen = True
        ColorDialog1.Color = LabelColore.BackColor
        If ColorDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            LabelColore.BackColor = ColorDialog1.Color
        End If
    End Sub

    ''' <summary>
    ''' Stores both the full path, used for the copy, and the bare name, used for the copied file
    ''' and the HTML.
    ''' </summary>
    Private Sub ButtonMusica_Click(sender As Object, e As EventArgs) Handles ButtonMusica.Click
        Dim nf As New OpenFileDialog
        nf.Filter = "*.mp3|*.mp3"
        If nf.ShowDialog = Windows.Forms.DialogResult.OK Then
            If nf.FileName <> "" Then
                NomeFileMusica = nf.FileName
                NomeFileMusicaSenzaPercorso = nf.SafeFileName
                LabelMusica.Text = NomeFileMusica
            End If
        End If
    End Sub

    Private Sub ButtonEliminaMusica_Click(sender As Object, e As EventArgs) Handles ButtonEliminaMusica.Click
        ' Clearing only the full path suffices, because CreaIndice tests just that field to decide
        ' whether music is added.
        NomeFileMusica = ""
        LabelMusica.Text = NomeFileMusica
    End Sub

    ''' <summary>
    ''' Shows the LibBririvex information dialog with the program's name and version label.
    ''' </summary>
    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        LibBririvex.clsInformazioni.InformazioniMie("CreaLibro", "versione 2.5", LibBririvex.clsInformazioni.QualiColori.Predefiniti, False)
    End Sub

    ''' <summary>
    ''' Starts a program with arguments and blocks until it exits, hiding this form meanwhile; the
    ''' UI thread waits in WaitForExit, so the form does not respond until then.
    ''' </summary>
    Public Sub CaricaFileConParametriERimaniInAttesa(ByVal NomeCartella As String, ByVal NomeFile As String, ByVal ParametriAvvio As String)
        Try
            ' Releases whatever the earlier run left in the shared Process object; on the first
            ' call it has nothing to release, and the exception, if any, is ignored.
            MioProcesso.Close()
        Catch ex As Exception

        End Try

        MioProcesso.StartInfo.Arguments = ParametriAvvio
        ' The working directory is the program's own folder, which must exist for Start to
        ' succeed.
        MioProcesso.StartInfo.FileName = Path.Combine(NomeCartella, NomeFile)
        MioProcesso.StartInfo.WorkingDirectory = NomeCartella
        Try
            MioProcesso.Start()
            Me.Visible = False
            MioProcesso.WaitForExit()
            Me.Visible = True
        Catch ex As Exception
            ' A failed start is reported here and not passed on, so the callers see no exception
            ' from Start.
            MsgBox("Non trovo il file " & NomeCartella & NomeFile, MsgBoxStyle.Critical, "Azione annullata")
        End Try

    End Sub

    ''' <summary>
    ''' Opens the Ghostscript download page in the default browser; Magick.NET depends on
    ''' Ghostscript to read PDF files.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("https://ghostscript.com/download/gsdnld.html")
    End Sub

    ''' <summary>
    ''' Each help item plays one numbered tutorial video through MP4Player.exe, quoting the path so
    ''' that spaces in it survive; if the call itself throws, the video is opened through the
    ''' shell's file association.
    ''' </summary>
    Private Sub RealizzareIlFlipbookToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RealizzareIlFlipbookToolStripMenuItem.Click
        Try
            CaricaFileConParametriERimaniInAttesa(My.Application.Info.DirectoryPath & "/indicazioni/", "MP4Player.exe", Virgolette & My.Application.Info.DirectoryPath & "/indicazioni/01.mp4" & Virgolette)
        Catch ex As Exception
            Process.Start(My.Application.Info.DirectoryPath & "/indicazioni/01.mp4")
        End Try
    End Sub

    Private Sub CaratteristicheDelPDFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CaratteristicheDelPDFToolStripMenuItem.Click
        Try
            CaricaFileConParametriERimaniInAttesa(My.Application.Info.DirectoryPath & "/indicazioni/", "MP4Player.exe", Virgolette & My.Application.Info.DirectoryPath & "/indicazioni/02.mp4" & Virgolette)
        Catch ex As Exception
            Process.Start(My.Application.Info.DirectoryPath & "/indicazioni/02.mp4")
        End Try
    End Sub

    Private Sub RealizzareLoSchemaUtilizzandoGoogleDriveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RealizzareLoSchemaUtilizzandoGoogleDriveToolStripMenuItem.Click
        Try
            CaricaFileConParametriERimaniInAttesa(My.Application.Info.DirectoryPath & "/indicazioni/", "MP4Player.exe", Virgolette & My.Application.Info.DirectoryPath & "/indicazioni/03.mp4" & Virgolette)
        Catch ex As Exception
            Process.Start(My.Application.Info.DirectoryPath & "/indicazioni/03.mp4")
        End Try
    End Sub

    Private Sub CondividereLoSchemaUtilizzandoGoogleDriveConAccountPerGliStudentiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CondividereLoSchemaUtilizzandoGoogleDriveConAccountPerGliStudentiToolStripMenuItem.Click
        Try
            CaricaFileConParametriERimaniInAttesa(My.Application.Info.DirectoryPath & "/indicazioni/", "MP4Player.exe", Virgolette & My.Application.Info.DirectoryPath & "/indicazioni/04.mp4" & Virgolette)
        Catch ex As Exception
            Process.Start(My.Application.Info.DirectoryPath & "/indicazioni/04.mp4")
        End Try
    End Sub

    Private Sub CondividereLoSchemaUtilizzandoGoogleDriveSenzaAccountPerGliStudentiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CondividereLoSchemaUtilizzandoGoogleDriveSenzaAccountPerGliStudentiToolStripMenuItem.Click
        Try
            CaricaFileConParametriERimaniInAttesa(My.Application.Info.DirectoryPath & "/indicazioni/", "MP4Player.exe", Virgolette & My.Application.Info.DirectoryPath & "/indicazioni/05.mp4" & Virgolette)
        Catch ex As Exception
            Process.Start(My.Application.Info.DirectoryPath & "/indicazioni/05.mp4")
        End Try
    End Sub

    Private Sub RealizzareIlGiornalinoOfflineUtilizzandoUnElaboratoreDiTestiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RealizzareIlGiornalinoOfflineUtilizzandoUnElaboratoreDiTestiToolStripMenuItem.Click
        Try
            CaricaFileConParametriERimaniInAttesa(My.Application.Info.DirectoryPath & "/indicazioni/", "MP4Player.exe", Virgolette & My.Application.Info.DirectoryPath & "/indicazioni/06.mp4" & Virgolette)
        Catch ex As Exception
            Process.Start(My.Application.Info.DirectoryPath & "/indicazioni/06.mp4")
        End Try
    End Sub

    Private Sub RealizzareIlGiornalinoOfflineUtilizzandoUnoStrumentoDiPresentazioneToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RealizzareIlGiornalinoOfflineUtilizzandoUnoStrumentoDiPresentazioneToolStripMenuItem.Click
        Try
            CaricaFileConParametriERimaniInAttesa(My.Application.Info.DirectoryPath & "/indicazioni/", "MP4Player.exe", Virgolette & My.Application.Info.DirectoryPath & "/indicazioni/07.mp4" & Virgolette)
        Catch ex As Exception
            Process.Start(My.Application.Info.DirectoryPath & "/indicazioni/07.mp4")
        End Try
    End Sub
End Class
