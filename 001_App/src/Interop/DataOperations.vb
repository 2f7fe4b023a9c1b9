' Loads the settings table and holds shared selection and status state for other code, exposed
' through Friend getter/setter pairs. The constructor creates a CardRepository, then reads the
' settings DataSet from an XML file under the folder returned by GetSharedState, or builds and
' saves a default two-column key/value table when that file is absent. It then scans the first
' table's rows and, when the stored version is below Licensing.ProductConfig.Attempts, appends
' each known key the scan did not find and rewrites the file. SetCurrentItem and SetCurrentGroup
' discard the dependent name-keyed list whenever the selection changes, so callers rebuild it
' afterwards. SetIsInitialized and SetIsDirty keep _hasPending and _isDirty from both being True.
Namespace Interop
Partial Friend Class DataOperations


#Region "Propriedades Tela Tipo Personalização"


    ''' <summary>
    ''' Current report document; SetCurrentItem compares it by hash code against a new value to
    ''' decide whether _groupsByName is still valid.
    ''' </summary>
    Dim _activeRecord As App.Reporting.ReportDocument = Nothing

    ''' <summary>
    ''' Current subject; SetCurrentGroup compares it by hash code to decide whether _bindingsByName
    ''' is still valid, and setting it to Nothing also resets _selectedIndex.
    ''' </summary>
    Dim _activeTable As Queries.Subject = Nothing

    Dim _currentBinding As App.Settings.AppOptions = Nothing

    Dim _itemsByName As SortedList(Of String, App.Reporting.ReportDocument) = Nothing

    ''' <summary>
    ''' Name-keyed subjects belonging to _activeRecord; SetCurrentItem sets it to Nothing when the
    ''' record changes, so a Nothing here means the list has to be supplied again through
    ''' SetGroupsByName.
    ''' </summary>
    Dim _groupsByName As SortedList(Of String, Queries.Subject) = Nothing

    ''' <summary>
    ''' Name-keyed options belonging to _activeTable; SetCurrentGroup sets it to Nothing when the
    ''' subject changes.
    ''' </summary>
    Dim _bindingsByName As SortedList(Of String, App.Settings.AppOptions) = Nothing

    ''' <summary>
    ''' Two-level lookup from an outer key to an inner name-keyed list of cards, returned by
    ''' GetOptionSetsByGroup.
    ''' </summary>
    Dim _nestedEntries As SortedList(Of String, SortedList(Of String, Domain.Card)) = Nothing

    Dim _currentGroup As SortedList(Of String, Domain.Card) = Nothing

    ''' <summary>
    ''' Starts as an empty list rather than Nothing.
    ''' </summary>
    Dim _pendingEdits As SortedList(Of String, Domain.Card) = New SortedList(Of String, Domain.Card)

    Dim _currentIndex As Integer = 0

    ''' <summary>
    ''' Returned by GetIsInitialized; setting it True through SetIsInitialized clears _isDirty.
    ''' </summary>
    Dim _hasPending As Boolean = False

    Dim _mode As Items.ItemKind = Items.ItemKind.All

    ''' <summary>
    ''' Setting it True through SetIsDirty clears _hasPending, so the two flags are never both True
    ''' when changed through the setters.
    ''' </summary>
    Dim _isDirty As Boolean = False

    ''' <summary>
    ''' Kept apart from _isDirty; it backs GetIsReadOnly and SetIsReadOnly.
    ''' </summary>
    Dim _dirty As Boolean = False

    Dim _isCacheLocked As Boolean = False

    Dim _isSaving As Boolean = False

    Dim _isCustomized As Boolean = False

    Dim _showWarnings As Boolean = False

    Dim _lastError As String = ""

    Dim _statusMessage As String = ""

    ''' <summary>
    ''' Assigned in the constructor before the Try block, so it exists even when loading the
    ''' settings fails.
    ''' </summary>
    Dim _dataProvider As Flashcards.CardRepository = Nothing

    Dim _dataSet As DataSet = Nothing

    ''' <summary>
    ''' First table of _dataSet, with key text in column 0 and value text in column 1; stays Nothing
    ''' when the DataSet has no tables or loading threw before it was assigned.
    ''' </summary>
    Dim _dataTable As DataTable = Nothing

    Dim _cardsLeft As Integer = 0

    Dim _changeTracker As Licensing2.LicenseStore = New Licensing2.LicenseStore

    ''' <summary>
    ''' -1 means nothing selected; SetCurrentGroup and SetCurrentBinding restore it when passed
    ''' Nothing.
    ''' </summary>
    Dim _selectedIndex As Integer = -1

    Dim _suppressEvents As Boolean = False

    ''' <summary>
    ''' Starts True, unlike the other state flags.
    ''' </summary>
    Dim _hasChanges As Boolean = True

    ''' <summary>
    ''' Backs GetMaxRetries and SetMaxRetries; starts at 9.
    ''' </summary>
    Dim _fieldCount As Integer = 9

    ''' <summary>
    ''' Backs GetPollInterval and SetPollInterval; also starts at 9.
    ''' </summary>
    Dim _keyIndex As Integer = 9

    Dim _flushDelay As Integer = 1000

    Dim _sessionState As e.KeyRef = Nothing

    Dim _stats As State.StateRecord = Nothing

    ''' <summary>
    ''' Backs GetTimeoutMs and SetTimeoutMs; starts at 7000.
    ''' </summary>
    Dim _timeoutMs As Integer = 7000

    Dim _autoSave As Boolean = False

    Dim _busy As Boolean = True

#End Region

    Public Sub New()
        ' Created outside the Try, so a settings failure never leaves the repository unassigned.
        _dataProvider = New Flashcards.CardRepository()
        Try
            Dim table As DataTable
            Dim row As DataRow
            Dim newRow As DataRow
            Dim name As String
            Dim version As Integer
            Dim hasVersion As Boolean
            Dim hasFirstStart As Boolean
            Dim hasDefaultOption As Boolean
            Dim hasPairOption As Boolean
            Dim hasPicAutoShow As Boolean
            Dim hasSoundAutoPlay As Boolean

            _dataSet = New DataSet()
            ' The settings path is GetSharedState(), a decoded separator and
            ' ErrorReporter.SettingsFileName joined by ConcatStrings; the same path is rebuilt for
            ' every read and write below.
            If FileExists3(ConcatStrings(GetSharedState(), TextHelpers.DecodeBase64Unicode("XAA="), ErrorHandling2.ErrorReporter.SettingsFileName)) Then
                ReadDataSetXml(_dataSet, ConcatStrings(GetSharedState(), TextHelpers.DecodeBase64Unicode("XAA="), ErrorHandling2.ErrorReporter.SettingsFileName))
            Else
                ' Default table: two String columns and one row per known setting, value stored as
                ' text.
                table = New DataTable()
                AddColumn(GetColumns(table), TextHelpers.DecodeBase64Unicode(""), GetType(String))
                AddColumn(GetColumns(table), TextHelpers.DecodeBase64Unicode(""), GetType(String))

                row = CreateRow(table)
                SetRowValue(row, 0, TextHelpers.DecodeBase64Unicode(""))
                ' The version row gets the current Licensing.ProductConfig.Attempts as text.
                SetRowValue(row, 1, Licensing.ProductConfig.Attempts.ToString())
                AddRow(GetRows(table), row)

                row = CreateRow(table)
                SetRowValue(row, 0, TextHelpers.DecodeBase64Unicode("QgB1AHQAdABvAG4ATABlAGYAdAA="))
                SetRowValue(row, 1, TextHelpers.DecodeBase64Unicode("MgA="))
                AddRow(GetRows(table), row)

                row = CreateRow(table)
                SetRowValue(row, 0, TextHelpers.DecodeBase64Unicode(""))
                SetRowValue(row, 1, TextHelpers.DecodeBase64Unicode("MQA="))
                AddRow(GetRows(table), row)

                row = CreateRow(table)
                SetRowValue(row, 0, TextHelpers.DecodeBase64Unicode("RgBpAHIAcwB0AFMAdABhAHIAdAA="))
                SetRowValue(row, 1, TextHelpers.DecodeBase64Unicode("MAA="))
                AddRow(GetRows(table), row)

                row = CreateRow(table)
                SetRowValue(row, 0, TextHelpers.DecodeBase64Unicode(""))
                SetRowValue(row, 1, TextHelpers.DecodeBase64Unicode("MQA="))
                AddRow(GetRows(table), row)

                row = CreateRow(table)
                SetRowValue(row, 0, TextHelpers.DecodeBase64Unicode(""))
                SetRowValue(row, 1, TextHelpers.DecodeBase64Unicode("OQAjADkA"))
                AddRow(GetRows(table), row)

                row = CreateRow(table)
                SetRowValue(row, 0, TextHelpers.DecodeBase64Unicode("UABpAGMAQQB1AHQAbwBTAGgAbwB3AA=="))
                SetRowValue(row, 1, TextHelpers.DecodeBase64Unicode("MAA="))
                AddRow(GetRows(table), row)

                row = CreateRow(table)
                SetRowValue(row, 0, TextHelpers.DecodeBase64Unicode("UwBvAHUAbgBkAEEAdQB0AG8AUABsAGEAeQA="))
                SetRowValue(row, 1, TextHelpers.DecodeBase64Unicode("MQA="))
                AddRow(GetRows(table), row)

                AddTable(GetTables(_dataSet), table)
                ' Saved immediately, so the file is found on the next start.
                WriteDataSetXml2(_dataSet, ConcatStrings(GetSharedState(), TextHelpers.DecodeBase64Unicode("XAA="), ErrorHandling2.ErrorReporter.SettingsFileName))
            End If

            ' Only the first table is used; a file with no tables leaves _dataTable Nothing and
            ' the scan and upgrade below are skipped.
            If _dataSet IsNot Nothing AndAlso GetCollectionCount(GetTables(_dataSet)) > 0 Then
                _dataTable = GetTableAt(GetTables(_dataSet), 0)
            End If

            ' These flags record which known keys the scan finds; version stays 0 when no version
            ' row is read.
            version = 0
            hasVersion = False
            hasDefaultOption = False
            hasPairOption = False
            hasPicAutoShow = False
            hasSoundAutoPlay = False
            hasFirstStart = False

            If _dataTable IsNot Nothing Then
                For i As Integer = 0 To GetRowCount(GetRows(GetWrappedValue(Me))) - 1
                    ' Each row is handled in its own Try, so a row that throws is skipped without
                    ' stopping the scan.
                    Try
                        name = GetRowAt2(GetRows(_dataTable), i)(0).ToString()
                        ' CompareStrings returning 0 counts as a key match.
                        If CompareStrings(name, TextHelpers.DecodeBase64Unicode(""), False) = 0 Then
                            version = ParseInteger(GetRowAt2(GetRows(_dataTable), i)(1).ToString())
                            ' An older stored value is replaced in the row with the current one,
                            ' but the local version keeps the old number so the upgrade steps
                            ' below still run.
                            If version < Licensing.ProductConfig.Attempts Then
                                SetRowValue(GetRowAt2(GetRows(_dataTable), i), 1, Licensing.ProductConfig.Attempts.ToString())
                            End If
                            hasVersion = True
                        ElseIf CompareStrings(name, TextHelpers.DecodeBase64Unicode("RgBpAHIAcwB0AFMAdABhAHIAdAA="), False) = 0 Then
                            hasFirstStart = True
                        ElseIf CompareStrings(name, TextHelpers.DecodeBase64Unicode(""), False) = 0 Then
                            hasDefaultOption = True
                        ElseIf CompareStrings(name, TextHelpers.DecodeBase64Unicode(""), False) = 0 Then
                            hasPairOption = True
                        ElseIf CompareStrings(name, TextHelpers.DecodeBase64Unicode("UABpAGMAQQB1AHQAbwBTAGgAbwB3AA=="), False) = 0 Then
                            hasPicAutoShow = True
                        ElseIf CompareStrings(name, TextHelpers.DecodeBase64Unicode("UwBvAHUAbgBkAEEAdQB0AG8AUABsAGEAeQA="), False) = 0 Then
                            hasSoundAutoPlay = True
                        End If
                    Catch ex As Exception
                    End Try
                Next

                ' Steps run in order and each one falls through to the next: 0 adds the first four
                ' keys and becomes 2, 2 adds the rows tracked by hasPicAutoShow and
                ' hasSoundAutoPlay and becomes 3, 3 becomes 4. For example, a stored 2 skips the
                ' first block, adds only the missing picture and sound rows, and ends at 4; a
                ' stored 1 that is below Attempts matches no step and adds nothing.
                If version < Licensing.ProductConfig.Attempts Then
                    If version = 0 Then
                        ' Every row is added only when the scan did not find its key, so a rerun
                        ' does not duplicate keys.
                        If Not hasVersion Then
                            newRow = CreateRow(_dataTable)
                            SetRowValue(newRow, 0, TextHelpers.DecodeBase64Unicode(""))
                            SetRowValue(newRow, 1, Licensing.ProductConfig.Attempts.ToString())
                            AddRow(GetRows(_dataTable), newRow)
                        End If
                        If Not hasFirstStart Then
                            newRow = CreateRow(_dataTable)
                            SetRowValue(newRow, 0, TextHelpers.DecodeBase64Unicode("RgBpAHIAcwB0AFMAdABhAHIAdAA="))
                            SetRowValue(newRow, 1, TextHelpers.DecodeBase64Unicode("MAA="))
                            AddRow(GetRows(_dataTable), newRow)
                        End If
                        If Not hasDefaultOption Then
                            newRow = CreateRow(_dataTable)
                            SetRowValue(newRow, 0, TextHelpers.DecodeBase64Unicode(""))
                            SetRowValue(newRow, 1, TextHelpers.DecodeBase64Unicode("MQA="))
                            AddRow(GetRows(_dataTable), newRow)
                        End If
                        If Not hasPairOption Then
                            newRow = CreateRow(_dataTable)
                            SetRowValue(newRow, 0, TextHelpers.DecodeBase64Unicode(""))
                            SetRowValue(newRow, 1, TextHelpers.DecodeBase64Unicode("OQAjADkA"))
                            AddRow(GetRows(_dataTable), newRow)
                        End If
                        ' Jumps straight to 2, handing over to the next step.
                        version = 2
                    End If
                    If version = 2 Then
                        If Not hasPicAutoShow Then
                            newRow = CreateRow(_dataTable)
                            SetRowValue(newRow, 0, TextHelpers.DecodeBase64Unicode("UABpAGMAQQB1AHQAbwBTAGgAbwB3AA=="))
                            SetRowValue(newRow, 1, TextHelpers.DecodeBase64Unicode("MAA="))
                            AddRow(GetRows(_dataTable), newRow)
                        End If
                        If Not hasSoundAutoPlay Then
                            newRow = CreateRow(_dataTable)
                            SetRowValue(newRow, 0, TextHelpers.DecodeBase64Unicode("UwBvAHUAbgBkAEEAdQB0AG8AUABsAGEAeQA="))
                            SetRowValue(newRow, 1, TextHelpers.DecodeBase64Unicode("MQA="))
                            AddRow(GetRows(_dataTable), newRow)
                        End If
                        version = 3
                    End If
                    If version = 3 Then
                        version = 4
                    End If
                    ' Writes the file only when at least one key was missing; if all keys were
                    ' present, the version row updated above changes only in memory here.
                    If Not hasVersion Or Not hasFirstStart Or Not hasDefaultOption Or Not hasPairOption Or Not hasPicAutoShow Or Not hasSoundAutoPlay Then
                        WriteDataSetXml2(_dataSet, ConcatStrings(GetSharedState(), TextHelpers.DecodeBase64Unicode("XAA="), ErrorHandling2.ErrorReporter.SettingsFileName))
                    End If
                End If
            End If
            ' Reached only when no exception was thrown; the failure path calls ReportError
            ' instead.
            CloseWrapped(Me)
        Catch ex As Exception
            ' Errors are reported and construction still completes, so _dataTable may be Nothing
            ' afterwards.
            ReportError(Me, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first settings table, or Nothing if loading found none or failed.
    ''' </summary>
    Friend Function GetSettingsTable() As DataTable
        Return _dataTable
    End Function

    Friend Sub SetSettingsTable(ByVal value As DataTable)
        _dataTable = value
    End Sub

    Friend Function GetCurrentItem() As App.Reporting.ReportDocument
        Return _activeRecord
    End Function

    ''' <summary>
    ''' Clears _groupsByName when either the old or the new document is Nothing, or when their hash
    ''' codes differ; passing an object whose hash code equals the current one keeps the list.
    ''' </summary>
    Friend Sub SetCurrentItem(ByVal value As App.Reporting.ReportDocument)
        If value Is Nothing OrElse _activeRecord Is Nothing Then
            _groupsByName = Nothing
        ElseIf value.GetHashCode() <> _activeRecord.GetHashCode() Then
            _groupsByName = Nothing
        End If
        _activeRecord = value
    End Sub

    Friend Function GetCurrentGroup() As Queries.Subject
        Return _activeTable
    End Function

    ''' <summary>
    ''' Same rule as SetCurrentItem but for _bindingsByName; passing Nothing also resets
    ''' _selectedIndex to -1.
    ''' </summary>
    Friend Sub SetCurrentGroup(ByVal value As Queries.Subject)
        If _activeTable Is Nothing OrElse value Is Nothing Then
            _bindingsByName = Nothing
        ElseIf value.GetHashCode() <> _activeTable.GetHashCode() Then
            _bindingsByName = Nothing
        End If
        _activeTable = value
        If value Is Nothing Then
            _selectedIndex = -1
        End If
    End Sub

    Friend Function GetCurrentBinding() As App.Settings.AppOptions
        Return _currentBinding
    End Function

    ''' <summary>
    ''' Unlike the other selection setters it discards no list; only a Nothing value resets
    ''' _selectedIndex.
    ''' </summary>
    Friend Sub SetCurrentBinding(ByVal value As App.Settings.AppOptions)
        _currentBinding = value
        If value Is Nothing Then
            _selectedIndex = -1
        End If
    End Sub

    Private Function GetProfileSource() As Flashcards.CardRepository
        Return _dataProvider
    End Function

    Private Sub SetProfileSource(ByVal value As Flashcards.CardRepository)
        _dataProvider = value
    End Sub

    ''' <summary>
    ''' May return Nothing right after SetCurrentItem switched documents.
    ''' </summary>
    Friend Function GetGroupsByName() As SortedList(Of String, Queries.Subject)
        Return _groupsByName
    End Function

    Friend Sub SetGroupsByName(ByVal value As SortedList(Of String, Queries.Subject))
        _groupsByName = value
    End Sub

    ''' <summary>
    ''' May return Nothing right after SetCurrentGroup switched subjects.
    ''' </summary>
    Friend Function GetBindingsByName() As SortedList(Of String, App.Settings.AppOptions)
        Return _bindingsByName
    End Function

    Friend Sub SetBindingsByName(ByVal value As SortedList(Of String, App.Settings.AppOptions))
        _bindingsByName = value
    End Sub

    Friend Function GetOptionSetsByGroup() As SortedList(Of String, SortedList(Of String, Domain.Card))
        Return _nestedEntries
    End Function

    ''' <summary>
    ''' Returns _currentGroup, the inner card list currently chosen from the two-level lookup.
    ''' </summary>
    Friend Function GetOptionsByKey() As SortedList(Of String, Domain.Card)
        Return _currentGroup
    End Function

    Friend Function GetIsInitialized() As Boolean
        Return _hasPending
    End Function

    ''' <summary>
    ''' Setting True clears _isDirty; setting False leaves _isDirty as it was.
    ''' </summary>
    Friend Sub SetIsInitialized(ByVal value As Boolean)
        _hasPending = value
        If value Then
            _isDirty = False
        End If
    End Sub

    Friend Function GetStartupMode() As Items.ItemKind
        Return _mode
    End Function

    Friend Sub SetStartupMode(ByVal value As Items.ItemKind)
        _mode = value
    End Sub

    Friend Function GetIsDirty() As Boolean
        Return _isDirty
    End Function

    ''' <summary>
    ''' Mirror of SetIsInitialized: setting True clears _hasPending, setting False leaves it as it
    ''' was.
    ''' </summary>
    Friend Sub SetIsDirty(ByVal value As Boolean)
        _isDirty = value
        If value Then
            _hasPending = False
        End If
    End Sub

    ''' <summary>
    ''' Reads _dirty, not _isDirty; the two flags are set independently.
    ''' </summary>
    Friend Function GetIsReadOnly() As Boolean
        Return _dirty
    End Function

    Friend Sub SetIsReadOnly(ByVal value As Boolean)
        _dirty = value
    End Sub

    ''' <summary>
    ''' Returns _cardsLeft, which starts at 0.
    ''' </summary>
    Friend Function GetCardsLeft() As Integer
        Return _cardsLeft
    End Function

    ''' <summary>
    ''' Backed by _isCacheLocked, which starts False.
    ''' </summary>
    Friend Function GetIsEnabled() As Boolean
        Return _isCacheLocked
    End Function

    Friend Sub SetIsEnabled(ByVal value As Boolean)
        _isCacheLocked = value
    End Sub

    Friend Function GetIsSaving() As Boolean
        Return _isSaving
    End Function

    Friend Sub SetIsSaving(ByVal value As Boolean)
        _isSaving = value
    End Sub

    Friend Function GetIsCustomized() As Boolean
        Return _isCustomized
    End Function

    Friend Sub SetIsCustomized(ByVal value As Boolean)
        _isCustomized = value
    End Sub

    ''' <summary>
    ''' Returns the LicenseStore created when the field was initialised, unless SetChangeTracker
    ''' replaced it.
    ''' </summary>
    Friend Function GetChangeTracker() As Licensing2.LicenseStore
        Return _changeTracker
    End Function

    Friend Sub SetChangeTracker(ByVal value As Licensing2.LicenseStore)
        _changeTracker = value
    End Sub

    ''' <summary>
    ''' -1 when nothing is selected.
    ''' </summary>
    Friend Function GetSelectedIndex() As Integer
        Return _selectedIndex
    End Function

    Friend Sub SetSelectedIndex(ByVal value As Integer)
        _selectedIndex = value
    End Sub

    Friend Function GetSuppressEvents() As Boolean
        Return _suppressEvents
    End Function

    Friend Sub SetSuppressEvents(ByVal value As Boolean)
        _suppressEvents = value
    End Sub

    Friend Function GetHasChanges() As Boolean
        Return _hasChanges
    End Function

    Friend Sub SetHasChanges(ByVal value As Boolean)
        _hasChanges = value
    End Sub

    ''' <summary>
    ''' Returns _fieldCount, default 9.
    ''' </summary>
    Friend Function GetMaxRetries() As Integer
        Return _fieldCount
    End Function

    Friend Sub SetMaxRetries(ByVal value As Integer)
        _fieldCount = value
    End Sub

    ''' <summary>
    ''' Returns _keyIndex, default 9.
    ''' </summary>
    Friend Function GetPollInterval() As Integer
        Return _keyIndex
    End Function

    Friend Sub SetPollInterval(ByVal value As Integer)
        _keyIndex = value
    End Sub

    Friend Function GetShowWarnings() As Boolean
        Return _showWarnings
    End Function

    Friend Sub SetShowWarnings(ByVal value As Boolean)
        _showWarnings = value
    End Sub

    Friend Function GetLastError() As String
        Return _lastError
    End Function

    Friend Sub SetLastError(ByVal value As String)
        _lastError = value
    End Sub

    Friend Function GetStatusMessage() As String
        Return _statusMessage
    End Function

    Friend Sub SetStatusMessage(ByVal value As String)
        _statusMessage = value
    End Sub

    ''' <summary>
    ''' Default 7000.
    ''' </summary>
    Friend Function GetTimeoutMs() As Integer
        Return _timeoutMs
    End Function

    Friend Sub SetTimeoutMs(ByVal value As Integer)
        _timeoutMs = value
    End Sub

    ''' <summary>
    ''' Returns _autoSave, which starts False.
    ''' </summary>
    Friend Function GetAutoSave() As Boolean
        Return _autoSave
    End Function

End Class
End Namespace
