' Converts between pixels and twips with per-axis factors of 1440 divided by the form's DPI,
' measured once at construction; at 96 DPI one pixel is 15 twips.
Imports System.Windows.Forms

Public Class PixelsAndTwipsConverter
	Private m_coeffX As Double
	Private m_coeffY As Double

	Public Sub New(ByVal frm As Form)
		Using g = frm.CreateGraphics()
			m_coeffX = 1440.0F / g.DpiX	' 1440 – twips in 1 inch
			m_coeffY = 1440.0F / g.DpiY	' 1440 – twips in 1 inch
		End Using
	End Sub

	Public Function PixelsToTwipsX(ByVal x As Double) As Double
		Return x*m_coeffX
	End Function

	Public Function PixelsToTwipsY(ByVal y As Double) As Double
		Return y*m_coeffY
	End Function

	Public Function TwipsToPixelsX(ByVal x As Double) As Double
		Return x/m_coeffX
	End Function

	Public Function TwipsToPixelsY(ByVal y As Double) As Double
		Return y/m_coeffY
	End Function
End Class
