''' <summary>
''' Heat colours run from green through yellow to red. GetHeatColor uses fixed channel ramps;
''' the colour list functions step through hues instead.
''' </summary>
Public Class TORTERIOColor

    'RED has short distant to GREEN and more distant to BLUE
    'GREEN has short distant to RED and BLUE
    'BLUE has short distant to GREEN and more distant to RED
    'so heat map is from GREEN to RED over GREEN and BLUE, this is the shortest way

    Private Const m_MaxRed As Single = 220
    Private Const m_MaxGreen As Single = 180
    Private Const m_MidRed As Single = 255
    Private Const m_MidGreen As Single = 255
    Private Const m_MinRed As Single = 0
    Private Const m_MinGreen As Single = 0

    ''' <summary>
    ''' Gibt die Farbe vom Heatmap System passen zum Wert
    ''' von max. Grün bis max. Rot Skala
    ''' </summary>
    ''' <param name="value"></param>
    ''' <param name="minValue"></param>
    ''' <param name="maxValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetHeatColor(value As Double, minValue As Double, maxValue As Double) As Color

        'Max Green
        'max Rot

        Dim scale As Double = (value - minValue) / (maxValue - minValue)


        Dim red As Double = 0
        Dim green As Double = 0

        ' value must lie between minValue and maxValue, and the two must differ. Outside that
        ' range one channel goes negative and Color.FromArgb throws. Examples: scale 0 gives
        ' (0,180,0), 0.5 gives (255,255,0), 0.75 gives (238,128,0) and 1 gives (220,0,0).
        If (scale) <= (1 / 2) Then
            'erste Hälfte
            'von Grün über Gelb zu mittel Rot
            red = m_MaxGreen - (m_MaxGreen - m_MidRed) * 2 * scale
            green = m_MidGreen * (2 * scale)
        Else
            'zweite Hälfte
            'von Gelb über orange zu rot
            red = m_MidGreen * (2 - ((2 * scale)))
            green = m_MaxRed - ((m_MaxRed - m_MidRed) * (2 - ((2 * scale))))
        End If

        ' The value held in green is passed as the red channel and red as the green channel.
        ' CInt rounds halves to even, so 237.5 becomes 238.
        Return Color.FromArgb(CInt(green), CInt(red), 0)

    End Function

    Public Shared Function GetColorArray(minDist As Double, maxDist As Double, Optional colorStep As Integer = 1) As List(Of Color)
        Return GetColorArray(minDist, maxDist, Color.FromArgb(0, 255, 0), Color.FromArgb(255, 0, 0), colorStep)
    End Function

    Public Shared Function GetColorArray(minDist As Double, maxDist As Double, startColor As Color, endColor As Color, Optional colorStep As Integer = 1) As List(Of Color)
        Dim colorList As New List(Of Color)


        Dim startHsb As Single() = RGBToHSB(startColor)
        Dim endHsb As Single() = RGBToHSB(endColor)

        'Durchlaufrichtung für Farbverlauf
        If (endHsb(0) < startHsb(0)) Then
            ' Hues are walked downwards when the end hue is lower. Green (120) to red (0) with
            ' step 1 yields 121 colours, passing yellow at 60. A step of 0 never reaches the
            ' end hue.
            colorStep = colorStep * (-1)
        End If

        For h = startHsb(0) To endHsb(0) Step colorStep
            ' Saturation and brightness come from the start colour, so every colour keeps them.
            Dim hsbColor As Color = HSBtoRGB(CInt(h), CInt(startHsb(1)), CInt(startHsb(2)))
            colorList.Add(hsbColor)
        Next

        Return colorList

    End Function

    ''' <summary>
    ''' Calculate HSB value from RGB value
    ''' </summary>
    ''' <param name="color"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function RGBToHSB(color As Color) As Single()

        ' Hue from 0 to below 360; saturation and brightness from 0 to 100, as HSBtoRGB takes them.
        Dim h As Single = color.GetHue()
        Dim max As Single = Math.Max(color.R, Math.Max(color.G, color.B))
        Dim s As Single = If(max = 0, 0, (max - Math.Min(color.R, Math.Min(color.G, color.B))) / max * 100)
        Dim b As Single = max / 255 * 100

        Return New Single() {h, s, b}

    End Function

    ''' <summary>
    ''' Calculate RGB value from HSB value.
    ''' </summary>
    ''' <param name="H">H degree</param>
    ''' <param name="S">S Saturation</param>
    ''' <param name="V">V value</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function HSBtoRGB(H As Integer, S As Integer, V As Integer) As Color

        ' S and V are percentages from 0 to 100. A V above 100 pushes a channel past 255, and
        ' FromArgb throws.
        Dim hue As Decimal = H
        Dim saturation As Decimal = S / 100D
        Dim brightness As Decimal = V / 100D
        Dim r, g, b As Decimal

        If saturation = 0 Then
            r = brightness
            g = brightness
            b = brightness
        Else
            Dim vh As Decimal = hue / 60D
            ' This is the 60 degree sector. A hue of 360 falls into sector 6 and is treated
            ' like 0. A hue outside 0 to 360 matches no case and yields black. Example: H=30
            ' gives sector 0 and f=0.5, so the result is (255,128,0) after 127.5 is rounded
            ' away from zero.
            Dim i As Integer = Convert.ToInt32(Math.Floor(vh))
            Dim f As Decimal = vh - i
            Dim p As Decimal = brightness * (1 - saturation)
            Dim q As Decimal = brightness * (1 - saturation * f)
            Dim t As Decimal = brightness * (1 - saturation * (1D - f))

            Select Case i
                Case 0, 6
                    r = brightness
                    g = t
                    b = p
                    Exit Select
                Case 1
                    r = q
                    g = brightness
                    b = p
                    Exit Select
                Case 2
                    r = p
                    g = brightness
                    b = t
                    Exit Select
                Case 3
                    r = p
                    g = q
                    b = brightness
                    Exit Select
                Case 4
                    r = t
                    g = p
                    b = brightness
                    Exit Select
                Case 5
                    r = brightness
                    g = p
                    b = q
                    Exit Select
            End Select

        End If

        r = r * 255D
        g = g * 255D
        b = b * 255D

        Return Color.FromArgb(Convert.ToInt32(Math.Round(r, MidpointRounding.AwayFromZero)), Convert.ToInt32(Math.Round(g, MidpointRounding.AwayFromZero)), Convert.ToInt32(Math.Round(b, MidpointRounding.AwayFromZero)))
    End Function


    Public Shared Function GetColorFromDistance(dist As Double, minDist As Double, maxDist As Double, colors As List(Of Color)) As Color

        ' dist is measured from minDist. The index is
        ' (dist-minDist)*(count-1)/(maxDist-minDist), floored and capped at the last colour. Example:
        ' 121 colours, a range of 0 to 200 and dist 50 give index 30. A dist of minDist gives the
        ' first colour. A dist below minDist or an empty list gives an index below 0 and throws.
        Dim config As Double = (maxDist - minDist) / (dist - minDist)
        Dim configDouble As Double = (colors.Count - 1) / config

        Dim configFinal As Double = Math.Floor(configDouble)

        Dim resultColor As Color = colors(CInt(Math.Min(configFinal, colors.Count - 1)))

        Return resultColor

    End Function

End Class
