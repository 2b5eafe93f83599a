' Turns tracking rows into indented text, reading the last two columns of each row as item name
' and explanation.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Namespace Support
	''' <summary>
	''' 	Utility functions for formatting tracking data for display
	''' </summary>
	Public NotInheritable Class TrackingDisplayHelper

#Region "Friend Methods"

		Friend Shared Function FormatTrackingData(ByVal trackingDataReader As SqlDataReader) As String
			Dim formattedTrackingData As String = String.Empty

			Try
				If (Not trackingDataReader Is Nothing) Then

					Dim previousItem As String = String.Empty, TrackingItem As String, TrackingExplanation As String

					While trackingDataReader.Read()
						TrackingItem = trackingDataReader.GetString(trackingDataReader.FieldCount - 2)
						TrackingExplanation = trackingDataReader.GetString(trackingDataReader.FieldCount - 1)

						' A header appears only when the item differs from the previous row, so
						' rows (A,x),(A,y),(B,z) give A, x, y, B, z, each explanation indented
						' five spaces.
						If (TrackingItem <> previousItem) Then
							previousItem = TrackingItem
							formattedTrackingData &= TrackingItem & Environment.NewLine
						End If
						formattedTrackingData &= "     " & TrackingExplanation & Environment.NewLine
					End While
				End If

			Finally
				' Trimming drops the final line break; a Nothing reader yields an empty string.
				formattedTrackingData = formattedTrackingData.Trim()
			End Try
			Return formattedTrackingData
		End Function

#End Region

	End Class

End Namespace
