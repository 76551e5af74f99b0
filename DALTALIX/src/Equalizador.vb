''' <summary>
''' Holds one band's gain, frequency and bandwidth. Setters store values as given. index is set only
''' in the constructor and has no getter.
''' </summary>
Public Class Equalizador

	'ganancia&freq&bndw Parametros del filtro de media banda
	'variables utilizadas para calcular la respuesta del filtro 
	'de media banda al cambiar los valores de los parámetros  gain, freq y bndw


	Private gain As Double
	Private freq As Double
	Private bndw As Double
	Private index As Integer
	
	Public Function getGain() As Double
	On Error Resume Next
		Return gain
	End Function

	Public Function getFreq() As Double
	On Error Resume Next
		Return freq
	End Function

	Public Function getBndw() As Double
	On Error Resume Next
		Return bndw
	End Function

	Public Sub setGain(_gain As Double)
	On Error Resume Next
		gain = _gain
	End Sub

	Public Sub setFreq(_freq As Double)
	On Error Resume Next
		freq = _freq
	End Sub

	Public Sub setBndw(_bndw As Double)
	On Error Resume Next
		bndw = _bndw
	End Sub

	Public Sub New(_index As Integer, _gain As Double, _freq As Double, _bndw As Double)
	On Error Resume Next
		index = _index
		gain = _gain
		freq = _freq
		bndw = _bndw
	End Sub

End Class
