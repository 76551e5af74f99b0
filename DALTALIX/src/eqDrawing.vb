Imports System.Windows.Forms
Imports System.Drawing

''' <summary>
''' Draws the summed response of bands 1 to 7 over a log frequency axis from 20 Hz to 20 kHz and a
''' linear gain axis from -18 to +12 dB.
''' </summary>
Public Class eqDrawing

		Private index As Integer
		''' <summary>
		''' Arrays hold indices 0 to 7; only 1 to 7 are used, so index 0 stays unused.
		''' </summary>
		Private bndw(7) As Integer
		Private freq(7) As Integer
		Private gain(7) As Double
		Private lineColor As Color
		Private lineColorBand As Color
		Private backGroundColor As Color
		Private gridColor As Color
		Private zeroLevelColor As Color
		Private band As Integer
		Private par As Object
		Private x_Pos, y_Pos, picWidth, picHeight As Integer
		Private picture As Bitmap  'objeto del tipo Bitmap que contendra el grafico en si
		Private gr As Graphics     'objeto del tipo Graphics utilizado por el anterior para dibujar el grafico
		Private WithEvents picBox As New PictureBox  'contenedor del grafico

	Public Sub New(ByVal _index As Integer, ByVal _parent As Object, ByVal _x_Pos As Integer, ByVal _y_Pos As Integer, ByVal _picWidth As Integer, ByVal _picHeight As Integer, ByVal _lineColor As Color)
	
		'asignamos los parámetros recibidos a sus variables correspondientes:
		On Error Resume Next
		index = _index
		par = _parent
		x_Pos = _x_Pos
		y_Pos = _y_Pos
		picWidth = _picWidth
		picHeight = _picHeight
		lineColor = _lineColor
		'color de la curva del grafico, el que pasa quien crea el grafico
		lineColorBand = Color.Cyan
		'color de dibujo de la banda del ecualizador
		backGroundColor = Color.Black
		'color del fondo del grafico
		gridColor = Color.White
		'color de la cuadrícula del gráfico
		zeroLevelColor = Color.Yellow
		'color de la línea del nivel cero
		
		
		picture = New Bitmap(picWidth, picHeight)
		'creamos el objeto Bitmap asignando las dimensiones ancho y alto que hemos referido
		gr = Graphics.FromImage(picture)
		'creamos un objeto Graphics que actuará en el Bitmap que hemos creado
		For i As Int32 = 1 To 7
			' Default bands sit at 1000, 2000 … 7000 Hz, each 100 wide with 10 dB gain.
			bndw(i) = 100
			freq(i) = 1000 * i
			gain(i) = 10.0
		Next
			
		picBox.SetBounds(x_Pos, y_Pos, picWidth, picHeight)
		'asignamos al PictureBox la posición y las dimensiones indicadas
		picBox.Parent = par
		'asignamos el control padre

	End Sub

	Public Sub setFreq(i As Integer, val As Integer)
		On Error Resume Next
		' An index outside 0 to 7 raises an error that On Error Resume Next swallows, so the call
		' has no effect.
		freq(i) = val
	End Sub

	Public Sub setGain(i As Integer, val As Double)
		On Error Resume Next
		gain(i) = val
	End Sub

	Public Sub setBndw(i As Integer, val As Integer)
		On Error Resume Next
		bndw(i) = val
	End Sub

	Public Sub setBand(val As Integer)
		On Error Resume Next
		band = val
	End Sub


	Public Sub update()
		On Error Resume Next
		
		Dim i As Int32
		Dim j As Int32
		Dim xp As Double
		Dim Pen As Pen
		Dim PenBand As Pen
		
		' Arrays hold nPoints + 1 entries (0 to 100), so the last point lands at x = picWidth.
		Dim nPoints As Int32 = 100
		Dim xs(nPoints) As Integer
		Dim ys(nPoints) As Integer

		' Clearing must come first; the grid and curves are drawn over it.
		gr.Clear(backGroundColor)
		'limpiamos el objeto Graphics dandole el color de fondo elegido
		Pen = New Pen(lineColor)
		Pen.Width = 3
		'creamos el objeto Pen que será nuestra pluma al dibujar la respuesta. Especificamos su ancho
		drawBackground()
		'llamamos a nuestro método que dibuja el fondo

		'Dibujamos la banda seleccionada:
		If (band > 0) And (band <= 7) Then
			' Only bands 1 to 7 are drawn; band stays 0 until setBand is called, so by default
			' none is shown.
			PenBand = New Pen(lineColorBand)
			PenBand.Width = 1
			PenBand.DashStyle = Drawing2D.DashStyle.Dash
			
			'calculamos las coordenadas de los puntos de la curva de la banda:
			For j = 0 To nPoints
				' With picWidth 400, j = 50 gives x 200 and frequency 20 * 1000^0.5, about 632 Hz.
				xs(j) = j * picWidth / nPoints
				'calculamos la coordenada X del lugar
				xp = 20.0 * ((20000 / 20)^(xs(j) / picWidth))
				'calculamos la frecuencia que corresponde con la coordenada X del gráfico
				ys(j) = findY(findBandGain(band, xp), -18, 12, picHeight)
				'calculamos la coordenada Y del lugar
			Next
			
			'unimos los puntos calculados dibujando la curva de la banda a trazos:
			
			For j = 1 To nPoints
				' Segments with j Mod 5 of 0 to 2 are drawn and 3 to 4 skipped, so the curve shows
				' three segments on and two off.
				If (j Mod 5) < 3 Then
					gr.DrawLine(PenBand, xs(j - 1), ys(j - 1), xs(j), ys(j))
				End If
			Next
		End If
		
		'calculamos las coordenadas de los puntos de la curva total:
		For i = 0 To nPoints
			xs(i) = i * picWidth / nPoints
			'calculamos la coordenada X del lugar
			xp = 20.0 * ((20000 / 20)^(xs(i) / picWidth))
			'calculamos la frecuencia que corresponde con la coordenada X del gráfico
			ys(i) = findY(findGain(xp), -18, 12, picHeight)
			'calculamos la coordenada Y del lugar
		Next

		'unimos los puntos calculados dibujando la curva total:
		
		For i = 1 To nPoints
			' The total curve is drawn after the band curve so it lies on top.
			gr.DrawLine(Pen, xs(i - 1), ys(i - 1), xs(i), ys(i))
		Next
		picBox.Image = picture
		Pen.Dispose()
		If PenBand IsNot Nothing Then PenBand.Dispose()
	End Sub

	Private Sub drawBackground()
		On Error Resume Next
		Dim Pen As Pen
		Dim pos As Integer
		'pluma auxiliar
		Pen = New Pen(zeroLevelColor)
		'dibujamos la línea horizontal del cero:
		gr.DrawLine(Pen, 0, findY(0, -18, 12, picHeight), picWidth, findY(0, -18, 12, picHeight))
		
		'dibujamos las lineas verticales de la cuadricula
		
		Pen.Color = gridColor
		Pen.Width = 1
		Pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot

		Dim valores As New Collection
		valores.Add(30)
		valores.Add(40)
		valores.Add(50)
		valores.Add(60)
		valores.Add(70)
		valores.Add(80)
		valores.Add(90)
		valores.Add(100)
		valores.Add(200)
		valores.Add(300)
		valores.Add(400)
		valores.Add(500)
		valores.Add(600)
		valores.Add(700)
		valores.Add(800)
		valores.Add(900)
		valores.Add(1000)
		valores.Add(2000)
		valores.Add(3000)
		valores.Add(4000)
		valores.Add(5000)
		valores.Add(6000)
		valores.Add(7000)
		valores.Add(8000)
		valores.Add(9000)
		valores.Add(10000)

		Dim i As Int32
		Dim pi As Int32
		Dim valor As Object
		For Each valor In valores
			' With width 400, 1000 Hz gives Int(400 * ln 50 / ln 1000) = 226.
			pi = findX(valor, 20, 20000, picWidth)
			gr.DrawLine(Pen, pi, 0, pi, picHeight)
		Next
		
		For i = 1 To 14
			' Gives horizontal lines from -16 to +10 dB in 2 dB steps.
			pos = findY(-18 + (i * 2), -18, 12, picHeight)
			gr.DrawLine(Pen, 0, pos, picWidth, pos)
		Next

	End Sub

	Public Sub update2()
		On Error Resume Next
		
			Dim coord(4) As Integer
			Dim Pen As Pen
			gr.Clear(Color.White)
			'limpiamos el objeto Graphics dándole un color blanco
			Pen = New Pen(lineColor)
			Pen.Width = 4
			'creamos el objeto Pen que será nuestra pluma al dibujar la respuesta. Especificamos su ancho
			
			For i As Int32 = 1 To 4
				Dim cero As Integer = 0
				coord(i) = (cero = 0)
			Next i
			' Only bands 1 to 3 are drawn, each as two straight segments meeting at (freq, gain).
			findEqLine1(1, coord)
			gr.DrawLine(Pen, coord(1), coord(2), coord(3), coord(4))
			findEqLine2(1, coord)
			gr.DrawLine(Pen, coord(1), coord(2), coord(3), coord(4))
			
			findEqLine1(2, coord)
			gr.DrawLine(Pen, coord(1), coord(2), coord(3), coord(4))
			findEqLine2(2, coord)
			gr.DrawLine(Pen, coord(1), coord(2), coord(3), coord(4))
			
			findEqLine1(3, coord)
			gr.DrawLine(Pen, coord(1), coord(2), coord(3), coord(4))
			findEqLine2(3, coord)
			gr.DrawLine(Pen, coord(1), coord(2), coord(3), coord(4))
			
			picBox.Image = picture
			Pen.Dispose()


	End Sub

	Private Sub findEqLine1(i As Integer, ByRef coord() As Integer)
		On Error Resume Next

		Dim x1, x2 As Double
		Dim y1, y2 As Double
		'las Y son los parámetros de la función que se grafica
		Dim f As Double
		Dim g As Double
		Dim b As Double

		f = freq(i)
		g = gain(i)
		b = bndw(i)
		' With f 1000, b 100 and g 3, x1 = 1000 * 0.95 = 950; with g 0, x1 equals f.
		x1 = f * ((f - b / 2) / f) ^ (g / 3)
		y1 = 0
		'punto de ganancia cero calculado a partir de freq - bndw/2
		coord(1) = findX(x1, 20, 20000, picWidth)
		coord(2) = findY(y1, -18, 12, picHeight)
		x2 = f
		y2 = g
		coord(3) = findX(x2, 20, 20000, picWidth)
		coord(4) = findY(y2, -18, 12, picHeight)

	End Sub

	Private Sub findEqLine2(i As Integer, ByRef coord As Integer())
		On Error Resume Next

		Dim x1, x2 As Double
		Dim y1, y2 As Double
		'las Y son los parámetros de la función que se grafica
		Dim f As Double
		Dim g As Double
		Dim b As Double

		f = freq(i)
		g = gain(i)
		b = bndw(i)
		' With f 1000, b 100 and g 3, x2 = 1050.
		x2 = f * ((f + b / 2) / f) ^ (g / 3)
		y2 = 0
		'punto de ganancia cero calculado a partir de freq + bndw/2
		x1 = f
		y1 = g
		coord(1) = findX(x1, 20, 20000, picWidth)
		coord(2) = findY(y1, -18, 12, picHeight)
		coord(3) = findX(x2, 20, 20000, picWidth)
		coord(4) = findY(y2, -18, 12, picHeight)

	End Sub

	'este metodo se utiliza para halla la ganancia en db a partir de frecuencia ("f") 
	'y todos los filtros en los canales del ecualizador
	Private Function findGain(f As Double) As Double
		On Error Resume Next

		Dim gain2 As Double = 0
		'incializamos las variables
		For i As Int32 = 1 To 7
			' Band responses are added, so the total in dB is their sum at f.
			gain2 += equalizadorFunc(gain(i), freq(i), bndw(i), f)
			'calculamos la respuesta total sumando las respuestas de todos los canales
		Next
		Return gain2
		'devolvemos la respuesta total en una frecuencia concreta
	End Function

	'para dibujar la banda del ecualizador en la gráfica
	Private Function findBandGain(band As Integer, f As Double) As Double
		On Error Resume Next

		' The band is not range-checked here; update only calls this for 1 to 7.
		Return equalizadorFunc(gain(band), freq(band), bndw(band), f)

	End Function

	''' <summary>
	''' value equal to min maps to 0 and equal to max maps to picWidth.
	''' </summary>
	Private Function findX(ByVal value As Double, ByVal min As Integer, ByVal max As Integer, ByVal picWidth As Integer) As Integer
		On Error Resume Next

			'encuentra la posición en que un valor cae en la escala logarítmica
			findX = Int(picWidth * ((ln(value) - ln(min)) / (ln(max) - ln(min))))

		End Function

	''' <summary>
	''' Larger values map higher up; with picHeight 300, 0 dB gives Int(300 * 18 / 30) = 180 and y =
	''' 119.
	''' </summary>
	Private Function findY(ByVal value As Double, ByVal min As Integer, ByVal max As Integer, ByVal picHeight As Integer) As Integer
		On Error Resume Next

			Dim curvalue As Integer

			'encuentra el valor de la posición Y para un valor dado en la escala lineal
			curvalue = Int(picHeight * (value - min) / (max - min))
			' The -1 puts value = min on the bottom row, picHeight - 1.
			findY = picHeight - curvalue - 1
		End Function

		Public Function getLeft() As Integer
		On Error Resume Next
			Return picBox.Left
		End Function

		Public Function getTop() As Integer
		On Error Resume Next
			Return picBox.Top
		End Function

    'Natural logarithm
		Private Function ln(ByVal a As Double) As Double
		On Error Resume Next

			' Only positive arguments are accepted, since the log scale has no place for zero or
			' below.
			If (a <= 0) Then
				Dim Ex As New ArgumentException("Logarithm of negative or zero number")
				On Error GoTo 0
				Throw Ex
			End If
			Return Math.Log(a)
		End Function

		Public Sub show()
		On Error Resume Next

		'visualiza el PictureBox
			picBox.Visible = True
		End Sub

		Public Sub hide()
		On Error Resume Next
			'oculta el PictureBox
			picBox.Visible = False

		End Sub

End Class
