''' <summary>
''' Picks one colour at random from RandomColors, a public palette of 26 named colours, using a
''' single shared Random instance so repeated calls do not reuse the same seed.
''' </summary>
Public Class ColorsHelper
    Public Shared RandomColors() As Color = New Color() {Color.LightGoldenrodYellow, Color.LightGreen, Color.LightPink, Color.LightSalmon, Color.LightSkyBlue, Color.Linen, Color.MediumAquamarine, Color.MistyRose, Color.NavajoWhite, Color.PaleGreen, Color.PaleGoldenrod, Color.PaleTurquoise, Color.PaleVioletRed, Color.PeachPuff, Color.Pink, Color.Plum, Color.PowderBlue, Color.SandyBrown, Color.SkyBlue, Color.Thistle, Color.Tomato, Color.LawnGreen, Color.Lavender, Color.Khaki, Color.IndianRed, Color.Coral}

    Private Shared ReadOnly ColorRandom As New Random()

    Public Shared Function GetRandomColor() As System.Drawing.Color
        Dim amount As Integer = RandomColors.Count
        ' Next excludes its upper bound, so with the 26 colours present the index falls in 0–25.
        Dim index As Integer = ColorRandom.Next(0, amount)
        Return RandomColors(index)
    End Function
End Class
