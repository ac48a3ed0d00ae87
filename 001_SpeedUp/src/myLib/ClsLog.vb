Option Explicit On
Option Strict On

Imports Gurock.SmartInspect
Imports Gurock.SmartInspect.ValueListViewerContext


Namespace myLib
	''' <summary>
	''' Collects log entries as String arrays of function name, key and value, and times the work
	''' with a stopwatch started on creation. WriteLog sends them all as one block.
	''' </summary>
	Public Class ClsLog
		'
		' Klasse zum Speichern von Log Werten
		' in Stringform als Pipe getrennte Liste
		'
		' Das Objekt wird beim create "angeschmissen"
		'
		Private ReadOnly _myLogWerte As ArrayList
		Private ReadOnly _myLogName As String
		Private ReadOnly _myLogWatch As Stopwatch
		Private _myColor As Color
		Private _myFunction As String
		Private _mySubFunction As String
		Private _lgTyp As Gurock.SmartInspect.LogEntryType = Gurock.SmartInspect.LogEntryType.Text

		Public Sub New(cLogName As String)
			_myLogWerte = New ArrayList
			_myLogName = cLogName
			_myLogWatch = New Stopwatch
			_myLogWatch.Start()
			_myColor = Color.White

		End Sub

		Public Property Color As Color
			'
			' Farbe für die Callstelle auf dieses Log
			Get
				Return _myColor
			End Get
			Set(value As Color)
				_myColor = value
			End Set
		End Property

		Public Property Symbol As Gurock.SmartInspect.LogEntryType
			'
			' Symbol für die Callstelle auf dieses Log
			Get
				Return _lgTyp
			End Get
			Set(value As Gurock.SmartInspect.LogEntryType)
				_lgTyp = value
			End Set
		End Property

		Public Property Funktion As String
			' 
			' Default Funktionsname
		Get
				Return _myFunction
			End Get
			Set(value As String)
				_myFunction = value
			End Set
		End Property
		Public Property SubFunktion As String
			' 
			' Default Funktionsname
		Get
				Return _mySubFunction
			End Get
			Set(value As String)
				_mySubFunction = value
			End Set
		End Property

		Public ReadOnly Property Count As Long
			'
			' Counter
		Get
				Return _myLogWerte.Count
			End Get
		End Property

		''' <summary>
		''' Returns the live list, not a copy, so changes made through it show up in WriteLog.
		''' </summary>
		Public ReadOnly Property Array As ArrayList
			'
			' Array Liste
		Get
				Return _myLogWerte
			End Get
		End Property

		''' <summary>
		''' Each appended item must be a three-element String array like those added by Log, or
		''' WriteLog cannot read it.
		''' </summary>
		Public WriteOnly Property Append As ArrayList
			'
			' Array Liste anhängen
			Set(value As ArrayList)
				For Each lgEnt In value
					_myLogWerte.Add(lgEnt)
				Next lgEnt
			End Set
		End Property

		Public Sub Log(cFuncName As String, cName As String, cWert As String)
			'
			' Log mit Funktionsnamen Name Wert
			_myLogWerte.Add({cFuncName, cName, cWert})
		End Sub

		Public Sub Log(cName As String, cWert As String)
			'
			' Log mit default Funktionsnamen Name Wert
			_myLogWerte.Add({_myFunction, cName, cWert})
		End Sub


		''' <summary>
		''' An exception turns the whole block red and fatal for the rest of this object's life.
		''' Message and stack trace both go under the key Message.
		''' </summary>
		Public Sub Log(cFuncName As String, ex As Exception)
			'
			' Log Error mit Funktionsnamen
			_myColor = Color.OrangeRed
			_lgTyp = Gurock.SmartInspect.LogEntryType.Fatal
			_myLogWerte.Add({cFuncName, "Message", ex.Message})
			_myLogWerte.Add({cFuncName, "Message", ex.StackTrace})
		End Sub

		Public Sub Log(ex As Exception)
			'
			' Log Error mit Funktionsnamen
			_myColor = Color.OrangeRed
			_lgTyp = Gurock.SmartInspect.LogEntryType.Fatal
			_myLogWerte.Add({_myFunction, "Message", ex.Message})
			_myLogWerte.Add({_myFunction, "Message", ex.StackTrace})
		End Sub

		Public Sub LogSub(cSubName As String)
			' 
			' Log für Untergruppe
			_myLogWerte.Add({_myFunction, "=== " & cSubName & "", "-----"})

		End Sub
		Public Sub LogFile(cFuncName As String, cName As String, cDosFileName As String)
			'
			' Log Datei und Attribute
			MyLogFile(cFuncName, cName, cDosFileName)

		End Sub

		Public Sub LogFile(cName As String, cDosFileName As String)
			'
			' Log Datei und Attribute
			' mit Funktionsnamen
			MyLogFile(_myFunction, cName, cDosFileName)

		End Sub

		Private Sub MyLogFile(cFuncName As String, cName As String, cDosFileName As String)

			'
			' Log Datei und Attribute
			Dim cExist As String
			Dim cAttrib As String
			'
			cExist = IO.File.Exists(cDosFileName).ToString

			cAttrib = ""
			If IO.File.Exists(cDosFileName) = True Then
				' An existing file always gets .RW first, so a read-only archived file gives
				' "C:\a.txt - True - .RW.RO.A". A missing file or a directory path gives only " -
				' False".
				cAttrib = cAttrib & ".RW"
				If (IO.File.GetAttributes(cDosFileName) And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly Then cAttrib = cAttrib & ".RO"
				If (IO.File.GetAttributes(cDosFileName) And IO.FileAttributes.Archive) = IO.FileAttributes.Archive Then cAttrib = cAttrib & ".A"
				If (IO.File.GetAttributes(cDosFileName) And IO.FileAttributes.Hidden) = IO.FileAttributes.Hidden Then cAttrib = cAttrib & ".H"
				If (IO.File.GetAttributes(cDosFileName) And IO.FileAttributes.Compressed) = IO.FileAttributes.Compressed Then cAttrib = cAttrib & ".C"

				_myLogWerte.Add({cFuncName, cName, cDosFileName & " - " & cExist & " - " & cAttrib})
			Else
				_myLogWerte.Add({cFuncName, cName, cDosFileName & " - " & cExist})
			End If

		End Sub

		''' <summary>
		''' Only the minutes part of the elapsed time is shown, so hours are dropped: 1 h 2 min
		''' 3.045 s gives "02:03:045".
		''' </summary>
		Public Sub LogWatch(cFuncName As String, Optional cModul As String = "Zeit")
			' 
			' Log String aus Watch Zeit
			' mit Funktionsnamen
			_myLogWerte.Add({cFuncName, cModul,
	  _myLogWatch.Elapsed.Minutes.ToString("00") & ":" &
	  _myLogWatch.Elapsed.Seconds.ToString("00") & ":" &
	  _myLogWatch.Elapsed.Milliseconds.ToString("000")})

		End Sub


		Public Sub LogWatch(Optional cModul As String = "Zeit")
			' 
			' Log String aus Watch Zeit
			' füt die Default Funktion.. wenns keiner übergibt
			_myLogWerte.Add({_myFunction, cModul,
	  _myLogWatch.Elapsed.Minutes.ToString("00") & ":" &
	  _myLogWatch.Elapsed.Seconds.ToString("00") & ":" &
	  _myLogWatch.Elapsed.Milliseconds.ToString("000")})

		End Sub


		Public Sub WriteLog(lgSession As Session, Optional myColor As Color = Nothing)
			'
			' am Ende alle Logs rausschreiben
			'
			Dim lgColor As Color = lgSession.Color
			Dim lgContext As New Gurock.SmartInspect.InspectorViewerContext
			'
			If myColor.IsEmpty = True Then
				' The session takes this object's color when no color is passed, else the passed
				' color. The old session color is restored when WriteLog ends.
				lgSession.Color = _myColor
			Else
				lgSession.Color = myColor
			End If
			'
			' soll an eine Logdatei
			'
			_myLogWatch.Stop()

			' The list is not cleared and the stopwatch stays stopped. A second call writes the
			' same entries again, and later LogWatch entries show a frozen time.
			If _myLogWerte.Count > 0 Then
				Try
					Dim cSubName As String = ""
					For Each rbLog As String() In _myLogWerte
						Try
							If Not IsNothing(rbLog(0)) Then
								'
								' Funktionsnamen setzen
								'
								If rbLog(0) <> cSubName Then
									' A new group starts only when the function name differs from
									' the previous one. Entries without a function name stay in
									' the current group, and a name seen again later opens a
									' second group.
									lgContext.StartGroup(rbLog(0))
									cSubName = rbLog(0).ToString
								End If
							End If

							' A null key throws here. The inner Catch only prints to the debug
							' output, so that entry is dropped and the rest still go out.
							lgContext.AppendKeyValue(rbLog(1).ToString.Trim, rbLog(2))

						Catch ex As Exception
							Debug.Print("WriteLog : " & ex.Message)
							Debug.Print("WriteLog : " & ex.StackTrace)
						End Try
					Next rbLog
					lgSession.LogCustomContext(_myLogName, _lgTyp, lgContext)
				Finally
					' The context is disposed even when LogCustomContext fails.
					lgSession.Color = lgColor
					lgContext.Dispose()
				End Try
			Else
				lgSession.Color = lgColor
			End If

		End Sub

	End Class
End Namespace
