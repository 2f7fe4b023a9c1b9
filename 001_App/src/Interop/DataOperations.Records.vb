Imports App.Reporting
Imports App.Settings
Imports Domain
Imports ErrorHandling2
Imports Flashcards
Imports Items
Imports Licensing
Imports Licensing2
Imports Queries

Namespace Interop

    Partial Friend Class DataOperations

#Region "Fields"

#End Region

#Region "Methods"

        ''' <summary>
        ''' Copies the edited sides, flags and tag of changedCard into the in-memory session cards,
        ''' so an edit shows without reloading. The card is matched by position, first in the
        ''' current group and then in the pending edits. In Bearbeiten mode its reversed counterpart
        ''' is then looked up by the old texts and updated with the sides swapped. It returns False
        ''' only when an exception is raised.
        ''' </summary>
        Friend Function MergeRow(ByVal changedCard As Card, ByVal frontKey As String, ByVal backKey As String) As Boolean
            Try
                ' The key lookup and the Position check must both match before any field is
                ' overwritten.
                If _currentGroup.Count > 0 AndAlso _currentGroup.ContainsKey(CStr(changedCard.Position)) AndAlso _currentGroup(CStr(changedCard.Position)).Position = changedCard.Position Then
                    _currentGroup(CStr(changedCard.Position)).Title = changedCard.Title
                    _currentGroup(CStr(changedCard.Position)).Hash = changedCard.Hash
                    _currentGroup(CStr(changedCard.Position)).Label = changedCard.Label
                    _currentGroup(CStr(changedCard.Position)).Salt = changedCard.Salt
                    _currentGroup(CStr(changedCard.Position)).Width = changedCard.Width
                    _currentGroup(CStr(changedCard.Position)).Height = changedCard.Height
                    _currentGroup(CStr(changedCard.Position)).Tag = changedCard.Tag
                    _currentGroup(CStr(changedCard.Position)).Domain = changedCard.Domain
                    _currentGroup(CStr(changedCard.Position)).Path = changedCard.Path

                    _currentGroup(CStr(changedCard.Position)).Server = changedCard.Server
                    _currentGroup(CStr(changedCard.Position)).Address = changedCard.Address
                Else
                    ' Reached when the card is not in the current group, for example while it
                    ' waits in pending edits after a wrong answer.
                    If _pendingEdits.Count > 0 AndAlso _pendingEdits.ContainsKey(CStr(changedCard.Position)) AndAlso _pendingEdits(CStr(changedCard.Position)).Position = changedCard.Position Then
                        _pendingEdits(CStr(changedCard.Position)).Title = changedCard.Title
                        _pendingEdits(CStr(changedCard.Position)).Hash = changedCard.Hash
                        _pendingEdits(CStr(changedCard.Position)).Label = changedCard.Label
                        _pendingEdits(CStr(changedCard.Position)).Salt = changedCard.Salt
                        _pendingEdits(CStr(changedCard.Position)).Width = changedCard.Width
                        _pendingEdits(CStr(changedCard.Position)).Height = changedCard.Height
                        _pendingEdits(CStr(changedCard.Position)).Tag = changedCard.Tag
                        _pendingEdits(CStr(changedCard.Position)).Domain = changedCard.Domain
                        _pendingEdits(CStr(changedCard.Position)).Path = changedCard.Path

                        _pendingEdits(CStr(changedCard.Position)).Server = changedCard.Server
                        _pendingEdits(CStr(changedCard.Position)).Address = changedCard.Address
                    End If

                    ' Only the pending edits are searched here; the first counterpart found is
                    ' updated and ends the method.
                    If _mode = ItemKind.Bearbeiten Then
                        For Each entry As Card In _pendingEdits.Values
                            ' A counterpart has Title equal to frontKey and Label equal to
                            ' backKey, the opposite Compressed flag and the same Port.
                            If entry.Label = backKey AndAlso entry.Title = frontKey AndAlso entry.Compressed = (Not changedCard.Compressed) AndAlso entry.Port = changedCard.Port Then
                                entry.Label = changedCard.Title
                                entry.Salt = changedCard.Hash
                                entry.Title = changedCard.Label
                                entry.Hash = changedCard.Salt
                                ' Width 0 becomes 1 and any nonzero width becomes 0, the same flip
                                ' ReverseOf uses. Height below is handled the same way.
                                entry.Width = CInt(IIf(changedCard.Width = 0, 1, 0))
                                entry.Height = CInt(IIf(changedCard.Height = 0, 1, 0))
                                entry.Tag = changedCard.Tag
                                entry.Domain = changedCard.Path
                                entry.Path = changedCard.Domain
                                entry.Server = changedCard.Address
                                entry.Address = changedCard.Server
                                Return True
                            End If
                        Next
                    End If
                End If

                ' Also reached after the card was updated in the current group, because its
                ' counterpart may be in any group.
                If _mode = ItemKind.Bearbeiten Then
                    ' When groups are still queued, they are searched before the current group;
                    ' otherwise only the current group is searched.
                    If _nestedEntries.Count > 0 Then
                        For Each cards As SortedList(Of String, Card) In _nestedEntries.Values
                            For Each entry As Card In cards.Values
                                If entry.Label = backKey AndAlso entry.Title = frontKey AndAlso entry.Compressed = (Not changedCard.Compressed) AndAlso entry.Port = changedCard.Port Then
                                    entry.Label = changedCard.Title
                                    entry.Salt = changedCard.Hash
                                    entry.Title = changedCard.Label
                                    entry.Hash = changedCard.Salt
                                    entry.Width = CInt(IIf(changedCard.Width = 0, 1, 0))
                                    entry.Height = CInt(IIf(changedCard.Height = 0, 1, 0))
                                    entry.Tag = changedCard.Tag
                                    entry.Domain = changedCard.Path
                                    entry.Path = changedCard.Domain
                                    entry.Server = changedCard.Address
                                    entry.Address = changedCard.Server
                                    Return True
                                End If
                            Next
                        Next

                        For Each entry As Card In _currentGroup.Values
                            If entry.Label = backKey AndAlso entry.Title = frontKey AndAlso entry.Compressed = (Not changedCard.Compressed) AndAlso entry.Port = changedCard.Port Then
                                entry.Label = changedCard.Title
                                entry.Salt = changedCard.Hash
                                entry.Title = changedCard.Label
                                entry.Hash = changedCard.Salt
                                entry.Width = CInt(IIf(changedCard.Width = 0, 1, 0))
                                entry.Height = CInt(IIf(changedCard.Height = 0, 1, 0))
                                entry.Tag = changedCard.Tag
                                entry.Domain = changedCard.Path
                                entry.Path = changedCard.Domain
                                entry.Server = changedCard.Address
                                entry.Address = changedCard.Server
                                Return True
                            End If
                        Next
                    Else
                        For Each entry As Card In _currentGroup.Values
                            If entry.Label = backKey AndAlso entry.Title = frontKey AndAlso entry.Compressed = (Not changedCard.Compressed) AndAlso entry.Port = changedCard.Port Then
                                entry.Label = changedCard.Title
                                entry.Salt = changedCard.Hash
                                entry.Title = changedCard.Label
                                entry.Hash = changedCard.Salt
                                entry.Width = CInt(IIf(changedCard.Width = 0, 1, 0))
                                entry.Height = CInt(IIf(changedCard.Height = 0, 1, 0))
                                entry.Tag = changedCard.Tag
                                entry.Domain = changedCard.Path
                                entry.Path = changedCard.Domain
                                entry.Server = changedCard.Address
                                entry.Address = changedCard.Server
                                Return True
                            End If
                        Next
                    End If
                End If
            Catch ex As Exception
                Return False
            End Try
            ' Also returned when no card or counterpart matched, so True does not mean anything
            ' was updated.
            Return True
        End Function

        ''' <summary>
        ''' Writes the data set to ErrorReporter.DataFileName under the path from GetLastState only
        ''' when it has unsaved changes, then completes the operation. It always returns True.
        ''' </summary>
        Friend Function InitializeDataSet() As Boolean
            If _dataSet IsNot Nothing AndAlso _dataSet.HasChanges Then
                _dataSet.WriteXml(GetLastState() & TextHelpers.DecodeBase64Unicode("XAA=") & ErrorReporter.DataFileName)
            End If
            CompleteOperation(Me)
            Return True
        End Function

        ''' <summary>
        ''' For each match of one marker string that is not directly preceded by a second marker, it
        ''' replaces that match with a longer sequence. The position then moves past the match so it
        ''' is not handled twice. Any exception returns the input unchanged.
        ''' </summary>
        Friend Function NormalizeFieldName(ByVal fieldName As String) As String
            Dim text As String
            Dim passes As Integer
            Dim position As Integer
            text = fieldName
            passes = 0
            position = 0
            Try
                Do While text.IndexOf(TextHelpers.DecodeBase64Unicode("CgA="), position) > -1
                    position = text.IndexOf(TextHelpers.DecodeBase64Unicode("CgA="), position)
                    ' position = 0 is tested first, so the lookback at position - 1 is never asked
                    ' for before the start of the text.
                    If position = 0 OrElse text.IndexOf(TextHelpers.DecodeBase64Unicode("DQA="), position - 1, 1) = -1 Then
                        text = text.Remove(position, 1)
                        text = text.Insert(position, TextHelpers.DecodeBase64Unicode("DQAKAA=="))
                        position += 1
                    End If
                    position += 1
                    passes += 1
                    ' After 255 matches the rest of the text is left as it is.
                    If passes >= 255 Then Exit Do
                Loop
                fieldName = text
            Catch ex As Exception
            End Try
            Return fieldName
        End Function

        ''' <summary>
        ''' Reads the key/value rows of the settings table into the session flags and the two font
        ''' sizes. Column 0 holds the key and column 1 the value, and a row that fails to convert is
        ''' skipped. The two counter values are applied only when both of their keys were present.
        ''' </summary>
        Private Sub ReadConfiguration()
            Dim enterValue, leaveValue, foundCount, rowIndex As Integer
            Dim parts() As String
            Dim key As String
            foundCount = 0
            enterValue = 1
            leaveValue = 2
            If _dataTable Is Nothing Then Exit Sub
            For rowIndex = 0 To _dataTable.Rows.Count - 1
                Try
                    key = _dataTable.Rows(rowIndex)(0).ToString
                    Select Case key
                        Case TextHelpers.DecodeBase64Unicode("SABhAG4AZABlAGwAUwB0AHIAYQDfAGUA")
                            _hasChanges = CBool(_dataTable.Rows(rowIndex)(1))
                        Case TextHelpers.DecodeBase64Unicode("UABhAHIAdABpAGEAbABVAHAAZABhAHQAZQA=")
                            ' When the value holds the checked marker and splits on '#' into two
                            ' parts, such as '14#12', the first goes to _fieldCount and the second
                            ' to _keyIndex. Otherwise one number sets both.
                            If GetLocalState(Me).Rows(rowIndex)(1).ToString.IndexOf(TextHelpers.DecodeBase64Unicode("IwA=")) > 0 Then
                                parts = GetLocalState(Me).Rows(rowIndex)(1).ToString.Split("#"c)
                                If parts.Length = 2 Then
                                    _fieldCount = CInt(parts(0).Trim)
                                    _keyIndex = CInt(parts(1).Trim)
                                Else
                                    _fieldCount = CInt(_dataTable.Rows(rowIndex)(1))
                                    _keyIndex = _fieldCount
                                End If
                            Else
                                _fieldCount = CInt(_dataTable.Rows(rowIndex)(1))
                                _keyIndex = _fieldCount
                            End If
                        Case TextHelpers.DecodeBase64Unicode("QgB1AHQAdABvAG4ATABlAGYAdAA=")
                            enterValue = CInt(_dataTable.Rows(rowIndex)(1))
                            foundCount += 1
                        Case TextHelpers.DecodeBase64Unicode("TgBvAG4ATQBhAG4AYQBnAGUAbQBlAG4AdABTAGsA")
                            leaveValue = CInt(_dataTable.Rows(rowIndex)(1))
                            foundCount += 1
                        Case TextHelpers.DecodeBase64Unicode("UABpAGMAQQB1AHQAbwBTAGgAbwB3AA==")
                            _autoSave = CBool(_dataTable.Rows(rowIndex)(1))
                        Case TextHelpers.DecodeBase64Unicode("UwBvAHUAbgBkAEEAdQB0AG8AUABsAGEAeQA=")
                            _busy = CBool(_dataTable.Rows(rowIndex)(1))
                    End Select
                Catch ex As Exception
                End Try
            Next
            ' enterValue and leaveValue start at 1 and 2, but nothing is applied unless both keys
            ' were read.
            If foundCount = 2 Then
                ' And binds before Or, so a value is applied when it lies in 1–6 or differs from
                ' the other value. For example, 7 and 7 skip both calls, while 7 and 3 apply both.
                If enterValue >= 1 And enterValue <= 6 Or Not enterValue = leaveValue Then
                    EnterCounterScope(enterValue)
                End If
                If leaveValue >= 1 And leaveValue <= 6 Or Not leaveValue = enterValue Then
                    LeaveCounterScope(leaveValue)
                End If
                ' When the two counter readings end up equal, the counter is reset.
                If GetCounterValueA() = GetCounterValueB() Then
                    ResetCounter()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Loaded once and then cached; AddUser sets the cache to Nothing so the next call reloads.
        ''' </summary>
        Friend Function GetRecords() As SortedList(Of String, ReportDocument)
            If _itemsByName IsNot Nothing Then
                Return _itemsByName
            End If
            _itemsByName = _dataProvider.LoadStyles()
            Return _itemsByName
        End Function

        ''' <summary>
        ''' Throws ArgumentNullException when either the active record or the candidate is missing.
        ''' It returns -1 when unlicensed and the count has reached
        ''' ProductConfig.ReadTimeoutSeconds, otherwise the result of LookupClIndex.
        ''' </summary>
        Friend Function CheckTableAccess(ByVal candidate As Subject) As Integer
            If _activeRecord Is Nothing Then Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode("QwB1AHIAcgBlAG4AdABVAHMAZQByAA=="))
            If candidate Is Nothing Then Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode("cwB1AGIAagBlAGMAdAA="))
            ' Assigned before the limit check, so the candidate keeps the active Index even when
            ' -1 is returned.
            candidate.Index = _activeRecord.Index
            If _changeTracker IsNot Nothing AndAlso ReadFgResult(_changeTracker) <> LicenseStore.LicenseStatus.Licensed AndAlso GetClCount(_dataProvider) >= ProductConfig.ReadTimeoutSeconds Then
                Return -1
            End If
            Return LookupClIndex(_dataProvider, candidate)
        End Function

        ''' <summary>
        ''' Returns whether the provider holds the candidate. The active table is replaced only when
        ''' one is already set with the same Depth, so nothing is selected while no table is active.
        ''' </summary>
        Friend Function SelectTable(ByVal candidate As Subject) As Boolean
            Dim found As Boolean
            found = ContainsEqualityKey(_dataProvider, candidate)
            If found Then
                If _activeTable IsNot Nothing AndAlso _activeTable.Depth = candidate.Depth Then
                    _activeTable = candidate
                End If
            End If
            Return found
        End Function

        Friend Function GetTableAt(ByVal index As Integer) As Subject
            Return GetClItemAt(_dataProvider, index)
        End Function

        ''' <summary>
        ''' Throws when no active record is set. It returns the cached subjects when they belong to
        ''' the active record, otherwise it loads them for that record's Index; DeleteSubject clears
        ''' this cache.
        ''' </summary>
        Friend Function GetTables() As SortedList(Of String, Subject)
            If _activeRecord Is Nothing Then
                Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode("QwB1AHIAcgBlAG4AdABVAHMAZQByAA=="))
            End If
            ' The lesson cache is cleared on every call unless _dirty or _isCacheLocked is set.
            If Not _dirty And Not _isCacheLocked Then
                _bindingsByName = Nothing
            End If
            ' Only the first cached entry is compared with the active Index, and an empty cache is
            ' always reloaded.
            If _groupsByName IsNot Nothing AndAlso _groupsByName.Count > 0 AndAlso _groupsByName.Values(0).Index = _activeRecord.Index Then
                Return _groupsByName
            End If
            _groupsByName = _dataProvider.LoadSubjects(_activeRecord.Index)
            Return _groupsByName
        End Function

        ''' <summary>
        ''' Requires an active table and options, and options whose Port differs from the table's
        ''' Depth raise an exception, so the later assignment keeps the same value. It returns -1
        ''' when unlicensed and the count has reached ProductConfig.ConnectTimeoutSeconds, otherwise
        ''' the result of IndexOfEcItem.
        ''' </summary>
        Friend Function ValidateColumn(ByVal options As AppOptions) As Integer
            If _activeTable Is Nothing Then Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode("bQBfAEMAdQByAHIAZQBuAHQAUwB1AGIAagBlAGMAdAA="))
            If options Is Nothing Then Throw New ArgumentNullException(TextHelpers.DecodeBase64Unicode(""))
            If options.Port <> _activeTable.Depth Then
                Throw New Exception(TextHelpers.DecodeBase64Unicode("RABpAGUAIABJAGQAIABkAGUAcgAgAEwAZQBrAHQAaQBvAG4AIABzAHQAaQBtAG0AdAAgAG4AaQBjAGgAdAAgAG0AaQB0ACAAZABlAHIAIABpAG0AIABCAHUAcwBpAG4AZQBzAHMAbABhAHkAZQByACAAYQBrAHQAdQBlAGwAbABlAG4AIABpAGQAIAB2AG8AbQAgAEYAYQBjAGgAIAD8AGIAZQByAGUAaQBuAC4A"))
            End If
            options.Port = _activeTable.Depth
            If _changeTracker IsNot Nothing AndAlso ReadFgUnitValue(_changeTracker) <> LicenseStore.LicenseStatus.Licensed AndAlso GetClLongValue(_dataProvider) >= ProductConfig.ConnectTimeoutSeconds Then
                Return -1
            End If
            Return IndexOfEcItem(ReadAliValue(Me), options)
        End Function

#End Region

    End Class

End Namespace
