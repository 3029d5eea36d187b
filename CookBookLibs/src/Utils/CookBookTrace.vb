Imports CookBookLibs.Utils.CookBookConfig
Imports System.Diagnostics
Imports System.IO

Namespace Utils
	''' <summary>
	''' Turns tracing on and off, and reports which trace levels the configured CookTrace value
	''' enables.
	''' </summary>
	Public Class CookBookTrace

		''' <summary>
		''' Levels are cumulative: each property below but TraceOff is true for its own value and for
		''' every higher one. Info (2) ranks below Warning (3). TraceOff is true for Off (0) alone.
		''' </summary>
		Public Enum TraceLevel As Integer
			Off = 0
			[Error] = 1
			Info = 2
			Warning = 3
			Verbose = 4

		End Enum

#Region "Public Methods"
		''' <summary>
		''' Call this once, paired with SetTextFileTraceOff. Each call adds another listener and
		''' raises the indent. Nothing is done when CookTrace is 0.
		''' </summary>
		Public Shared Sub SetTextFileTraceOn()

			' Add a default listener when tracing is configured.
			If CookBookConfig.CookTrace() <> TraceLevel.Off Then
				Try
					Debug.Listeners.Add(New DefaultTraceListener)
				Catch e As Exception
					Throw e
				End Try
				Debug.IndentLevel += 1
			End If
		End Sub
		Public Shared Sub SetTextFileTraceOff()
			' This must see the same CookTrace value as the On call, or the indent is left
			' unbalanced.
			If CookBookConfig.CookTrace <> TraceLevel.Off Then
				Debug.IndentLevel -= 1
			End If
		End Sub
#End Region

#Region "Properties"
		' Properties that gets you just the type of trace that you are looking fo 

		Public Shared ReadOnly Property TraceError() As Boolean
			Get
				If CookBookConfig.CookTrace >= TraceLevel.Error Then
					Return True
				Else
					Return False
				End If
			End Get
		End Property

		Public Shared ReadOnly Property TraceInfo() As Boolean
			Get
				' For example, CookTrace 2 enables errors and info but not warnings or verbose.
				If CookBookConfig.CookTrace >= TraceLevel.Info Then
					Return True
				Else
					Return False
				End If
			End Get
		End Property

		Public Shared ReadOnly Property TraceWarning() As Boolean
			Get
				If CookBookConfig.CookTrace >= TraceLevel.Warning Then
					Return True
				Else
					Return False
				End If
			End Get
		End Property

		Public Shared ReadOnly Property TraceVerbose() As Boolean
			Get
				If CookBookConfig.CookTrace >= TraceLevel.Verbose Then
					Return True
				Else
					Return False
				End If
			End Get
		End Property

		Public Shared ReadOnly Property TraceOff() As Boolean
			Get
				If CookBookConfig.CookTrace = TraceLevel.Off Then
					Return True
				Else
					Return False
				End If
			End Get
		End Property
#End Region
	End Class
End Namespace
