' An immutable token: its kind, its text, and the line and column where it was found. All four are
' set once in the constructor and read back through read-only properties.
Option Explicit On
Option Strict On

Namespace myLib
	Public Class myToken

		Private ReadOnly _lineRenamed As Integer
		Private ReadOnly _columnRenamed As Integer
		Private ReadOnly _valueRenamed As String
		Private ReadOnly _kindRenamed As TokenKind

		''' <summary>
		''' Arguments are stored exactly as given, with no null or range check on value, line or
		''' column.
		''' </summary>
		Public Sub New(kind As TokenKind, value As String, line As Integer, column As Integer)
			_kindRenamed = kind
			_valueRenamed = value
			_lineRenamed = line
			_columnRenamed = column
		End Sub

		Public ReadOnly Property Column As Integer
			Get
				Return _columnRenamed
			End Get
		End Property

		Public ReadOnly Property Kind As TokenKind
			Get
				Return _kindRenamed
			End Get
		End Property

		Public ReadOnly Property Line As Integer
			Get
				Return _lineRenamed
			End Get
		End Property

		Public ReadOnly Property Value As String
			Get
				Return _valueRenamed
			End Get
		End Property
	End Class
End Namespace
