Imports System.Globalization

Namespace Support

	''' <summary>
	''' 	A utility class to do conversions from integer to date/time values.
	''' </summary>
	Public NotInheritable Class TimeHelper

#Region "Public Methods"

		''' <summary>
		''' 	Returns the integer number of time between the passed in time t1 and
		''' 	arbitrary start of time (DateTime.MinDate).
		''' </summary>
		''' <param name="isStartTime">
		''' 	Determines if the time passed in is a start time.
		''' </param>
		''' <param name="time">
		''' 	Time to be converted to and integer.
		''' </param>
		''' <exception cref="System.OverflowException">
		''' 	The resulting number is greater than Integer.MaxValue.
		''' </exception>
		''' <returns>
		''' 	Integer value of the time
		''' </returns>
		Public Shared Function TimeToInt(isStartTime As Boolean, time As Date) As Integer
			Dim res As Integer
			' Minutes since midnight, with seconds dropped; 09:30:45 gives 570. The date part is
			' ignored.
			Dim ti As Integer = Convert.ToInt32(Math.Floor(time.TimeOfDay.TotalMinutes))
			' Midnight as an end time becomes 1440, so it sorts after every start time in the same
			' day. Midnight as a start time stays 0.
			If (Not isStartTime And ti = 0) Then
				res = Convert.ToInt32(New TimeSpan(24, 0, 0).TotalMinutes)
			Else
				res = ti
			End If
			Return res
		End Function

		''' <summary>
		''' 	Returns the time that is minutes minutes after arbitrary start of time (DateTime.MinDate)
		''' </summary>
		''' <param name="minutes">
		''' 	Integer number of minutes, to be converted to a DateTime
		''' </param>
		''' <returns>
		''' 	DateTime of the number of minutes.
		''' </returns>
		Public Shared Function IntToTime(minutes As Integer) As String
			' Counts from DateTime.MinValue, so 1440 rolls to the next day and shows as midnight.
			' Negative minutes throw.
			Dim duration As DateTime = New DateTime
			duration = duration.AddMinutes(minutes)
			' Formatted with the current culture, so the text varies by user locale.
			Return duration.ToShortTimeString()
		End Function

		''' <summary>
		''' 	Returns the time that is minutes minutes after arbitrary start of time (DateTime.MinDate)
		''' </summary>
		''' <param name="minutes">
		''' 	Integer number of minutes, to be converted to a DateTime
		''' </param>
		''' <returns>
		''' 	DateTime of the number of minutes.
		''' </returns>
		Public Shared Function IntToDateTime(minutes As Integer) As DateTime
			Dim duration As DateTime = New DateTime

			' 90 gives 01:30 on the first day of DateTime.MinValue.
			Return duration.AddMinutes(minutes)
		End Function

		Public Shared Function IntToDateTime(dateValue As DateTime, minutes As Integer) As DateTime
			' The time of dateValue is discarded; a date at 15:20 plus 90 gives 01:30 on that
			' date.
			Return dateValue.Date.AddMinutes(minutes)
		End Function

		''' <summary>
		''' 	Helper for calculating length of time string
		''' </summary>
		Public Shared Function TimeStringTotal(timeString As String) As Int32
			' Counts characters other than spaces; "9:30 AM" gives 6. Throws when timeString is
			' Nothing.
			Return timeString.Replace(" ", String.Empty).Length
		End Function

		''' <summary>
		''' 	Returns the localized name of a month given an integer
		''' </summary>
		''' <param name="monthInt">
		''' 	Month value (1-12).
		''' </param>
		''' <param name="returnAbbrev">
		''' 	Whether we should return the month name or an abbreviation
		''' </param>
		''' <returns>
		''' 	Name of the month
		''' </returns>
		''' <exception cref="System.ArgumentOutOfRangeException">
		''' 	Month integer value is less than 1 or greater than 12.
		''' </exception>
		Public Shared Function IntToMonth(monthInt As Integer, Optional returnAbbrev As Boolean = False) As String
			' The month name arrays have 13 entries with an empty 13th, which this range check
			' excludes.
			If (monthInt < 1 OrElse monthInt > 12) Then Throw New ArgumentOutOfRangeException("monthInt")

			Try
				If (returnAbbrev) Then
					Return CultureInfo.CurrentCulture.DateTimeFormat.AbbreviatedMonthNames(monthInt - 1)
				Else
					Return CultureInfo.CurrentCulture.DateTimeFormat.MonthNames(monthInt - 1)
				End If
			Catch ex As Exception
				' Any lookup failure is reported as the same exception type as the range check.
				Throw New ArgumentOutOfRangeException
			End Try
		End Function

		Public Shared Function GetDisplayTimeSpan(ByVal schoolID As Integer) As String

			Return OptionsSchool.Load_Value_ByDescriptionSchoolID("DisplayTimeSpan", schoolID).ToString()
		End Function

#End Region

	End Class

End Namespace
