''' <summary>
''' Saves a picture of what this control currently shows on screen as a PNG in the temporary folder,
''' scaled to a chosen height. Up to five colours can be set through the ColoriTrasparenti
''' properties and made transparent first. CatturaImmagine applies the first QuantiColoriTrasparenti
''' of them, in order. Each capture gets a new numbered file name, so earlier captures are kept.
''' </summary>
Public Class ctrlCatturaSchermo

    ''' <summary>
    ''' Slots 1 to 5 back the five properties. Slot 0 is never read or written.
    ''' </summary>
    Private m_ColoriTrasparenti(5) As System.Drawing.Color


    Public Property ColoriTrasparenti1() As System.Drawing.Color
        Get
            Return m_ColoriTrasparenti(1)
        End Get
        Set(value As System.Drawing.Color)
            m_ColoriTrasparenti(1) = value
        End Set
    End Property

    Public Property ColoriTrasparenti2() As System.Drawing.Color
        Get
            Return m_ColoriTrasparenti(2)
        End Get
        Set(value As System.Drawing.Color)
            m_ColoriTrasparenti(2) = value
        End Set
    End Property

    Public Property ColoriTrasparenti3() As System.Drawing.Color
        Get
            Return m_ColoriTrasparenti(3)
        End Get
        Set(value As System.Drawing.Color)
            m_ColoriTrasparenti(3) = value
        End Set
    End Property

    Public Property ColoriTrasparenti4() As System.Drawing.Color
        Get
            Return m_ColoriTrasparenti(4)
        End Get
        Set(value As System.Drawing.Color)
            m_ColoriTrasparenti(4) = value
        End Set
    End Property

    Public Property ColoriTrasparenti5() As System.Drawing.Color
        Get
            Return m_ColoriTrasparenti(5)
        End Get
        Set(value As System.Drawing.Color)
            m_ColoriTrasparenti(5) = value
        End Set
    End Property

    ''' <summary>
    ''' QuantiColoriTrasparenti must stay between 0 and 5, because it indexes the colour array
    ''' directly.
    ''' </summary>
    Public Sub CatturaImmagine(ByVal RadiceReport As String, _
                               ByVal AltezzaDefinita As Integer, _
                               Optional ByVal QuantiColoriTrasparenti As Integer = 0, _
                               Optional ByVal ApriImmagine As Boolean = False)

        Dim LarghezzaProporzionale As Integer
        Dim Renderer As Graphics
        Dim ImmagineSchermata As Bitmap
        Dim ImmagineSchermataRidotta As Bitmap
        Dim NomeFileInUscita As String
        Dim Contatore As Integer
        Dim I As Integer
        Dim AreaDisponibile As Graphics

        clsGestioneCartelle.RadicePerReport = RadiceReport

        NomeFileInUscita = clsGestioneCartelle.NomeCartellaFileTemporanei & RadiceReport & "001.png"

        Contatore = 1

        ' Counts up until a free name is found. With root Rep, it tries Rep001.png, then
        ' Rep002.png, and so on, and the format pads the number to three digits.
        While System.IO.File.Exists(NomeFileInUscita)
            Contatore = Contatore + 1
            NomeFileInUscita = clsGestioneCartelle.NomeCartellaFileTemporanei & RadiceReport & Format(Contatore, "000") & ".png"
        End While

        AreaDisponibile = CreateGraphics()

        ImmagineSchermata = New Bitmap(Size.Width, Size.Height, AreaDisponibile)

        Renderer = Graphics.FromImage(ImmagineSchermata)

        Dim PuntoSchermo As Point = PointToScreen(Point.Empty)
        ' Copies the screen pixels at the control's position, so anything covering the control on
        ' screen is captured too.
        Renderer.CopyFromScreen(PuntoSchermo.X, PuntoSchermo.Y, 0, 0, Size)

        If QuantiColoriTrasparenti > 0 Then
            For I = 1 To QuantiColoriTrasparenti
                ImmagineSchermata.MakeTransparent(m_ColoriTrasparenti(I))
            Next
        End If

        ' Keeps the control's aspect ratio. A 400 by 300 control asked for height 150 gives width
        ' 400 * 150 / 300 = 200.
        LarghezzaProporzionale = CInt((Me.Width * AltezzaDefinita) / Me.Height)


        ' This Bitmap constructor stretches the full capture into the new size.
        ImmagineSchermataRidotta = New Bitmap(ImmagineSchermata, New Size(LarghezzaProporzionale, AltezzaDefinita))

        ImmagineSchermataRidotta.Save(NomeFileInUscita, System.Drawing.Imaging.ImageFormat.Png)
        ' Released once saved, so repeated captures do not pile up handles and memory.
        Renderer.Dispose()
        AreaDisponibile.Dispose()
        ImmagineSchermata.Dispose()
        ImmagineSchermataRidotta.Dispose()

        If ApriImmagine Then
            ' The shell opens the saved file with whatever program is associated with PNG.
            Process.Start(NomeFileInUscita)
        End If

    End Sub

End Class
