Imports System
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.IO

Namespace Utils
	Public Class CookBookMisc

		''' <summary>
		''' One generator for all IDs: a new Random seeded from the clock gives the same suffix to
		''' IDs made within one clock tick.
		''' </summary>
		Private Shared mRandom As New Random()

#Region "Shared Methods"

		''' <summary>
		''' This returns a unique string. This will be used for Recipe Unique ids
		''' </summary>
		''' <returns></returns>
		''' <remarks>Used generating RecipeGUID which is a part of file name</remarks>
		Public Shared Function IDByDate() As String
			' The ID is month, day, year, hour, minute and second, each padded to two digits,
			' followed by a random suffix. Month 7 and day 3 give "0703". That is 14 digits plus
			' 4, 18 in all.
			Dim mnth As Integer = DateTime.Now.Month
			Dim dy As Integer = DateTime.Now.Day
			Dim yr As Integer = DateTime.Now.Year
			Dim hr As Integer = DateTime.Now.Hour
			Dim min As Integer = DateTime.Now.Minute
			Dim sec As Integer = DateTime.Now.Second
			Dim r As Integer
			Dim dent As String
			dent = CookBookMisc.StickyZero(mnth, True) & CookBookMisc.StickyZero(dy, True) & _
				CookBookMisc.StickyZero(yr, True) & CookBookMisc.StickyZero(hr, True) & _
				   CookBookMisc.StickyZero(min, True) & CookBookMisc.StickyZero(sec, True)

			' Next excludes the upper bound, so the suffix runs from 1000 to 9998. IDs made in the
			' same second differ only by this suffix.
			r = mRandom.Next(1000, 9999)
			IDByDate = dent & r.ToString()

		End Function

		''' <summary>
		''' Return a string for '0' to 9 plus zeros to it's left.
		''' </summary>
		''' <param name="pInt"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Shared Function StickyZero(ByVal pInt As Integer, ByVal pWithZero As Boolean) As String
			' Pads only values below 10: 7 gives "07" and 12 stays "12". With pWithZero False,
			' nothing is padded.
			Dim result As String = ""
			If pWithZero = True Then
				If pInt < 10 Then
					result &= "0" & pInt.ToString
				Else
					result = pInt.ToString
				End If
			Else
				result = pInt.ToString()
			End If
			Return result
		End Function
#End Region
	End Class
End Namespace
