' Pixel-by-pixel image adjustments built on Bitmap.GetPixel and SetPixel: an alpha override, a
' brightness scale and a grey-scale conversion. Trasparente and Luminosita change a clone and
' return it. ScalaDiGrigi recolours the passed image itself, using ToGreyScale for each pixel.
Imports System.Drawing.Color
Imports System.Drawing.Bitmap

Module Funzioni_Grafiche

    Public Function Trasparente(ByVal ImmagineDiRiferiferimento As Image, ByVal Trasparenza As Byte) As Image
        Dim Immagine As Bitmap
        Dim Colore As Color
        Dim Rosso As Integer
        Dim Blu As Integer
        Dim Verde As Integer
        Dim Alpha As Integer
        Dim x As Integer
        Dim y As Integer

        ' Clone returns Object, implicitly converted to Bitmap here, so the caller's image is
        ' never modified.
        Immagine = ImmagineDiRiferiferimento.Clone

        '-----------TRASPARNZA-----------------------------
        For x = 0 To Immagine.Width - 1 Step 1
            For y = 0 To Immagine.Height - 1 Step 1
                Colore = Immagine.GetPixel(x, y)
                Rosso = Colore.R
                Verde = Colore.G
                Blu = Colore.B
                Alpha = Colore.A
                ' Only pixels that are not fully transparent take the new alpha; e.g. alpha 255
                ' with Trasparenza 128 becomes 128, while alpha 0 stays 0 so empty areas remain
                ' invisible.
                If (Alpha > 0) Then
                    Alpha = Trasparenza
                End If
                Colore = Color.FromArgb(Alpha, Rosso, Verde, Blu)
                Immagine.SetPixel(x, y, Colore)
            Next y
        Next x
        Trasparente = Immagine
        Exit Function
    End Function

    Public Function Luminosita(ByVal ImmagineDiRiferiferimento As Image, ByVal Livello As Single) As Image
        Dim Immagine As Bitmap
        Dim Colore As Color
        Dim Rosso As Integer
        Dim Blu As Integer
        Dim Verde As Integer
        Dim Alpha As Integer
        Dim x As Integer
        Dim y As Integer
        Dim Level As Single

        Immagine = ImmagineDiRiferiferimento.Clone

        ' Livello is a percentage: 150 gives a factor of 1.5, so red 200 becomes 300 and is
        ' clamped to 255 below; only the upper bound is clamped.
        Level = Livello / 100

        '-----------LUMINOSITA-----------------------------
        For x = 0 To Immagine.Width - 1 Step 1
            For y = 0 To Immagine.Height - 1 Step 1
                Colore = Immagine.GetPixel(x, y)
                Alpha = Colore.A

                ' Skips only pixels that are both fully transparent and black; every other pixel
                ' is scaled with its alpha kept.
                If (Alpha > 0) Or ((CInt(Colore.R) + CInt(Colore.G) + CInt(Colore.B)) > 0) Then
                    Rosso = CInt(Colore.R * Level)
                    If Rosso > 255 Then Rosso = 255
                    Verde = CInt(Colore.G * Level)
                    If Verde > 255 Then Verde = 255
                    Blu = CInt(Colore.B * Level)
                    If Blu > 255 Then Blu = 255
                    Colore = Color.FromArgb(Alpha, Rosso, Verde, Blu)
                End If
                Immagine.SetPixel(x, y, Colore)
            Next y
        Next x
        Luminosita = Immagine
        Exit Function
    End Function

    Public Function ScalaDiGrigi(ByVal Immagine As Image) As Image
        Dim Bitmap As Bitmap
        Dim Colore As Color
        Dim x As Integer
        Dim y As Integer

        ' No copy is made, so the caller's image is recoloured in place; DirectCast needs the
        ' argument to be a Bitmap at run time.
        Bitmap = DirectCast(Immagine, Bitmap)

        For x = 0 To Bitmap.Width - 1 Step 1
            For y = 0 To Bitmap.Height - 1 Step 1
                Colore = Bitmap.GetPixel(x, y)
                Colore = ToGreyScale(Colore)
                Bitmap.SetPixel(x, y, Colore)
            Next y
        Next x
        ScalaDiGrigi = Bitmap
    End Function

    Private Function ToGreyScale(C As Color) As Color
        Dim Rosso As Integer = C.R
        Dim Verde As Integer = C.G
        Dim Blu As Integer = C.B
        Dim Alpha As Integer = C.A
        Dim Grigio As Integer
        Dim Colore As Color

        ' Plain channel average, e.g. (100, 150, 200) gives 150.
        Grigio = CInt((Rosso + Verde + Blu) / 3)
        ' Fully transparent pixels are returned as a Color with all components 0, i.e.
        ' transparent black.
        If (Alpha > 0) Then
            Colore = Color.FromArgb(Alpha, Grigio, Grigio, Grigio)
        End If
        Return Colore
    End Function
End Module
