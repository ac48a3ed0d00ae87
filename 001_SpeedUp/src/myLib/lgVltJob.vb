' Holds one shared SmartInspect instance named VltJob, configured from JobProcessorAssembly.sic in
' the folder of the executing assembly, and its Main session. The shared constructor builds both
' once, before first use, and Si and Main return them.
Option Explicit On
Option Strict On

Imports Gurock.SmartInspect

Namespace myLib
    Public NotInheritable Class lgVltJob
		Public Sub New()
		End Sub

		Private Shared ReadOnly FMain As Session
		Private Shared ReadOnly FSi As SmartInspect

		Shared Sub New()

			Dim _Path As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
			FSi = New SmartInspect("VltJob")
			FSi.LoadConfiguration(_Path &"\JobProcessorAssembly.sic" )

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
