' Wraps one mutable Integer so tables can store it as an object.
Option Explicit On
Option Strict On

Friend Class IntBox
	Private m_disposed As Boolean = False

	Public m_Number As Integer = 0
	Public Sub New()
	End Sub
	Public Sub New(ByVal num As Integer)
		m_Number = num
	End Sub

End Class
