' Drives an import as a loop over slot values, where each pass does one step and then picks the
' next slot. Building the item list decides by its phase whether to show a summary, enter the
' Meldung step, return straight to the list, or stop. The Meldung step either goes back to the
' list or, on Abbrechen, loads pages and runs a report before returning to Meldung. One
' CompatHelpers instance per run is shared with the WorkflowRunner, and the runner is disposed
' after the loop.
Namespace App.Importing
Public Class ImportJob

    ''' <summary>
    ''' Created anew at the start of each Run, handed to aj.AppServices.adm and to the
    ''' WorkflowRunner, and cleared only once the loop ends normally.
    ''' </summary>
    Private _helpers As App.Data.CompatHelpers
    Private _stateFlag As Boolean

    '''<summary>
    ''' Startet Dieser Funktion den Meldungsimport
    '''</summary>
    Public Sub Run()
        Try
            _helpers = New App.Data.CompatHelpers()
            aj.AppServices.adm(Me._helpers)
            Dim runner As New App.Workflows.WorkflowRunner(Me._helpers)
            'Import starten
            Dim pair As Core.SettingsPair
            ' Every run starts from UntereBreiteGrenze, the only slot whose code can end the loop.
            Dim nextSlot As Slots.SlotIndex = Slots.SlotIndex.UntereBreiteGrenze
            Dim currentSlot As Slots.SlotIndex = Slots.SlotIndex.UntereBreiteGrenze
            Dim done As Boolean = False

            While Not done
                currentSlot = nextSlot
                Select Case nextSlot
                    Case Slots.SlotIndex.UntereBreiteGrenze

                        Dim items As New ArrayList
                        Try
                            ' The returned pair sets the current item on the helpers, and its
                            ' Settings value chooses the next slot.
                            pair = runner.BuildItemList(items)
                            Me._helpers.SetCurrentItem(pair.Resource)
                        Catch ex As Exception
                            aj.AppServices.adj(Me, ex, Utilities.DecodeBase64Text("RgBlAGgAbABlAHIAIABiAGUAaQBtACAAQQBuAHoAZQBpAGcAZQBuACAAZABlAHMAIABTAHQAYQByAHQAZgBlAG4AcwB0AGUAcgBzAC4A"))
                            ' Leaving the loop here, before pair.Settings is read, still reaches
                            ' runner.Dispose below.
                            Exit While
                        End Try
                        ' Example: Phase.Neu leads to MittlereBreiteGrenze, whose summary step
                        ' returns here. Edit goes through ObereBreiteGrenze, which also returns
                        ' here without doing other work.
                        Select Case pair.Settings

                            Case Progress.Phase.Neu
                                nextSlot = Slots.SlotIndex.MittlereBreiteGrenze
                            Case Progress.Phase.Meldung
                                nextSlot = Slots.SlotIndex.Meldung
                            Case Progress.Phase.Edit
                                nextSlot = Slots.SlotIndex.ObereBreiteGrenze
                            Case Progress.Phase.Fertig
                                done = True
                            ' Fertig and any unlisted phase both end the loop.
                            Case Else
                                done = True
                        End Select


                    Case Slots.SlotIndex.Meldung

                        Dim choice As Toggles.Toggle
                        Try
                            choice = runner.RunAndGetResult
                            ' Abbrechen sends control to the page-loading and report step, which
                            ' always comes back to Meldung, so these two steps repeat until
                            ' another result is returned.
                            If choice = Toggles.Toggle.Abbrechen Then
                                nextSlot = Slots.SlotIndex.ElementarGrenze
                            Else    ' Sonst Fortfahren in Neuer Meldung
                                nextSlot = Slots.SlotIndex.UntereBreiteGrenze
                            End If

                        Catch ex As Exception
                            aj.AppServices.adj(Me, ex, Utilities.DecodeBase64Text("RgBlAGgAbABlAHIAIABiAGUAaQBtACAAQQBuAHoAZQBpAGcAZQBuACAAZABlAHMAIABBAHUAcwB3AGEAaABsAGYAZQBuAHMAdABlAHIAcwAuAA=="))
                            ' A failure here is passed to adj, and the loop starts a fresh pass at
                            ' the item list instead of stopping.
                            nextSlot = Slots.SlotIndex.UntereBreiteGrenze
                        End Try

                    Case Slots.SlotIndex.ElementarGrenze
                        Dim report As Utility.Access
                        Try
                            ' When TryLoadPages is false, no report runs. Both GetIsDirty branches
                            ' call RunReport and differ only in the text given to adj on failure.
                            If Me._helpers.TryLoadPages Then
                                If Me._helpers.GetIsDirty Then
                                    Try
                                        report = runner.RunReport

                                    Catch ex As Exception
                                        aj.AppServices.adj(Me, ex, Utilities.DecodeBase64Text(""))
                                    End Try
                                Else
                                    Try
                                        report = runner.RunReport

                                    Catch ex As Exception
                                        aj.AppServices.adj(Me, ex, Utilities.DecodeBase64Text("RgBlAGgAbABlAHIAIABiAGUAaQBtACAAQQBuAHoAZQBpAGcAZQBuACAAZABlAHMAIABMAGUAcgBuAGYAZQBuAHMAdABlAHIAcwAuAA=="))
                                    End Try
                                End If
                            End If
                        Catch ex As App.Exceptions.AppException
                            aj.AppServices.adj(Me, ex, Utilities.DecodeBase64Text(""))
                        Catch ex As Exception
                            aj.AppServices.adj(Me, ex, Utilities.DecodeBase64Text("RgBlAGgAbABlAHIAIABiAGUAaQBtACAATABhAGQAZQBuACAAZABlAHIAIABLAGEAcgB0AGUAbgAuAA=="))
                        End Try
                        ' Reached whatever the outcome above, including a failed page load.
                        nextSlot = Slots.SlotIndex.Meldung

                    Case Slots.SlotIndex.MittlereBreiteGrenze

                        Try
                            Dim summary As Extensions.Flags
                            summary = runner.BuildSummary()
                        Catch ex As Exception
                            aj.AppServices.adj(Me, ex, Utilities.DecodeBase64Text("RgBlAGgAbABlAHIAIABiAGUAaQBtACAAQQBuAHoAZQBpAGcAZQBuACAAZABlAHMAIABFAGQAaQB0AGkAZQByAGYAZQBuAHMAdABlAHIAcwAuAA=="))
                        End Try
                        ' Runs even when BuildSummary failed, so the list is always rebuilt
                        ' afterwards.
                        nextSlot = Slots.SlotIndex.UntereBreiteGrenze

                    Case Slots.SlotIndex.ObereBreiteGrenze
                        nextSlot = Slots.SlotIndex.UntereBreiteGrenze
                    Case Else
                        nextSlot = Slots.SlotIndex.UntereBreiteGrenze

                End Select
            End While

            ' Dispose and clearing _helpers run only when the loop ends; an exception reaching the
            ' outer handlers skips both.
            runner.Dispose()
            Me._helpers = Nothing
        Catch ex As ApplicationException
            ' An ApplicationException is shown as a warning box with the application title, and
            ' any other exception goes to adj with a fixed text.
            System.Windows.Forms.MessageBox.Show(ex.Message, aj.AppServices.ApplicationTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, System.Windows.Forms.MessageBoxDefaultButton.Button1)
        Catch ex As Exception
            aj.AppServices.adj(Me, ex, Utilities.DecodeBase64Text("RQBzACAAaQBzAHQAIABlAGkAbgAgAGEAbABsAGcAZQBtAGUAaQBuAGUAcgAgAEYAZQBoAGwAZQByACAAYQB1AGYAZwBlAHQAcgBlAHQAZQBuAC4A"))
        End Try

    End Sub
End Class
End Namespace
