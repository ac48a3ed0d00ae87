' Holds one shared SmartInspect instance named Deploy and its Main session. The shared constructor
' builds both once, before the class is first used, and the Si and Main properties hand out those
' same two objects.
Option Explicit On
Option Strict On

Imports Gurock.SmartInspect

Namespace myLib
	Public NotInheritable Class lgDeploy
	Public Sub New()
	End Sub

	Private Shared ReadOnly FMain As Session
		Private Shared ReadOnly FSi As SmartInspect

	Shared Sub New()

		Dim _Path As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
		FSi = New SmartInspect("Deploy")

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
