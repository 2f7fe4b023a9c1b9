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

            ' Runs when any of hour, minute and second is nonzero, so 10:00:30 becomes 00:00:00.
            If settings.TodayDate.Hour <> 0 OrElse settings.TodayDate.Minute <> 0 OrElse settings.TodayDate.Second <> 0 Then
                ' The date is built from its year, month and day numbers, the same in every culture.
                settings.TodayDate = New Date(settings.TodayDate.Year, settings.TodayDate.Month, settings.TodayDate.Day)
            End If
        End Sub

    End Class
End Namespace
