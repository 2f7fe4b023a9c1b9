Namespace App.Data
    Partial Friend Class CompatHelpers

        ''' <summary>
        ''' ByRef lets the reassigned dates reach the caller's settings variable.
        ''' </summary>
        Private Sub AdjustSchedule(ByRef settings As Catalog.UserSettings)
            ' Milliseconds are not checked. Example: 00:00:00 becomes 03:03:00 on the same day.
            If settings.CreatedAt.Hour = 0 AndAlso settings.CreatedAt.Minute = 0 AndAlso settings.CreatedAt.Second = 0 Then
                settings.CreatedAt = settings.CreatedAt.AddHours(3)
                settings.CreatedAt = settings.CreatedAt.AddMinutes(3)
            End If

            If settings.LastUpdated.Hour = 0 AndAlso settings.LastUpdated.Minute = 0 AndAlso settings.LastUpdated.Second = 0 Then
                settings.LastUpdated = settings.LastUpdated.AddHours(3)
                settings.LastUpdated = settings.LastUpdated.AddMinutes(3)
            End If

            ' Runs only when hour, minute and second are all nonzero, so 10:00:30 stays unchanged.
            If settings.TodayDate.Hour <> 0 AndAlso settings.TodayDate.Minute <> 0 AndAlso settings.TodayDate.Second <> 0 Then
                ' CDate parses this day, month, year text using the current culture.
                settings.TodayDate = CDate(settings.TodayDate.Day.ToString & Utilities.DecodeBase64Text("LgA=") & settings.TodayDate.Month.ToString & Utilities.DecodeBase64Text("LgA=") & settings.TodayDate.Year.ToString)
            End If
        End Sub

    End Class
End Namespace
