Option Explicit On
Option Strict On

Imports Gurock.SmartInspect

Namespace myLib
	''' <summary>
	''' Holds the SpeedUp instance. The shared constructor runs once, before the first use of Si or
	''' Main.
	''' </summary>
	Public NotInheritable Class LgSpdUp
	Public Sub New()
	End Sub

	Private Shared ReadOnly FMain As Session
		Private Shared ReadOnly FSi As SmartInspect

	''' <summary>The configuration file that is loaded: SpeedUp.sic in the folder of this assembly.</summary>
	Public Shared ReadOnly SicFile As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & "\SpeedUp.sic"

	Shared Sub New()

		' SpeedUp.sic is read from the folder of this assembly, not from the working directory.
		FSi = New SmartInspect("SpeedUp")
		FSi.LoadConfiguration(SicFile)

		'
		' Create "Main" session
		'
		FMain = FSi.AddSession("Main", True)
	End Sub

	'
	' Returns the SmartInspect instance of our program
	'
	Public Shared ReadOnly Property Si() As SmartInspect
		Get
			Return FSi
		End Get
	End Property

	'
	' Returns the "Main" session
	'
	Public Shared ReadOnly Property Main() As Session
		Get
			Return FMain
		End Get
	End Property
End Class
End Namespace
