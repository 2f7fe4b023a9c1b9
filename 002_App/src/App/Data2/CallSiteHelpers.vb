' Reads and writes subject and lesson records by joining decoded query text with caller values,
' passing the result to the database helpers and copying row columns into DisplaySettings or
' LabelSettings objects. Single-record lookups keep at most one row, and map loaders key each
' object by its caption or label, keeping the first row seen for each key. How many columns get
' copied depends on _accessLevel: subjects need 3 or more for the extra columns, lessons need 2 or
' more. The InContext and filter wrappers switch database context state on, in the lesson cases
' swap _accessLevel for _defaultScopeLevel, delegate to a loader and undo every change in a
' Finally block.
Imports System.Data.SqlServerCe

Namespace App.Data2
    Partial Friend Class CallSiteHelpers

        ''' <summary>
        ''' Every query and command in this class goes through this object, and the context wrappers
        ''' change its mode, key and table state for the length of one delegated call.
        ''' </summary>
        Private _database As a.Database
        ''' <summary>
        ''' Gates optional columns: the subject readers copy four extra columns at 3 or above, and
        ''' the lesson readers copy the trimmed header and footer at 2 or above. The lesson wrappers
        ''' overwrite it for the length of one call and restore it afterwards.
        ''' </summary>
        Private _accessLevel As Integer
        ''' <summary>
        ''' The value the lesson wrappers put into _accessLevel while their loader runs, so lesson
        ''' reads in context are gated by this level instead of the caller's level.
        ''' </summary>
        Private _defaultScopeLevel As Integer

#Region "Subject"

        ''' <summary>
        ''' Builds the query from decoded text followed by the id as text, then maps only the first
        ''' returned row. It returns Nothing when the table has no rows, and throws when the helper
        ''' returns no table at all.
        ''' </summary>
        Friend Function GetSubject(ByVal as_parametru As Integer) As App.Display.DisplaySettings

            Dim multi_rows As DataTable = Nothing
            Dim comanda_sql As String
            Dim dp_obiect As App.Display.DisplaySettings = Nothing


            comanda_sql = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAFMAdQBiAGoAZQBjAHQAIABXAEgARQBSAEUAIABpAGQAIAA9ACAA") & IntAsText06(as_parametru)
            multi_rows = ResolveField01(_database, comanda_sql)

            ' A missing table and an empty table are handled differently: Nothing throws here,
            ' while a table with zero rows skips the loop and leaves dp_obiect as Nothing.
            If multi_rows Is Nothing Then
                Throw New ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))

            Else

                Dim rand_esantion As DataRow

                For Each rand_esantion In GetRows01(multi_rows)

                    dp_obiect = New App.Display.DisplaySettings()

                    dp_obiect.Depth = ToIntValue01(GetCellValue01(rand_esantion, Utilities.DecodeBase64Text("")))

                    WriteFieldText01(dp_obiect, GetCellValue01(rand_esantion, Utilities.DecodeBase64Text("UwB1AGIAagBlAGMAdAA=")).ToString())

                    dp_obiect.Index = ToIntValue01(GetCellValue01(rand_esantion, Utilities.DecodeBase64Text("VQBzAGUAcgA=")))

                    ' Below level 3, Width, Prefix, Suffix and Height keep whatever defaults a new
                    ' DisplaySettings has, so callers must not read those four as database values
                    ' at lower levels.
                    If _accessLevel >= 3 Then

                        dp_obiect.Width = ToIntValue01(GetCellValue01(rand_esantion, Utilities.DecodeBase64Text("UAB1AGIAbABpAHMAaABlAHIASQBkAA==")))
                        dp_obiect.Prefix = ObjectAsText01(GetCellValue01(rand_esantion, Utilities.DecodeBase64Text("")))
                        dp_obiect.Suffix = ObjectAsText01(GetCellValue01(rand_esantion, Utilities.DecodeBase64Text("QwBvAG4AdABlAG4AdABTAGUAcgBpAGEAbABDAG8AZABlAA==")))
                        dp_obiect.Height = ToIntValue01(GetCellValue01(rand_esantion, Utilities.DecodeBase64Text("VAByAGEAbgBzAGYAZQByAEYAbABhAGcA")))

                    End If

                    ' Leaving the loop after the first row makes the result depend on row order
                    ' when several rows share the id.
                    Exit For

                Next rand_esantion

            End If

            Return dp_obiect

        End Function

        ''' <summary>
        ''' The header value is set before the delegated read and cleared afterwards. The auto-flush
        ''' flag is likewise turned on and then back off. Because the reset sits in Finally, an
        ''' exception from ReadFieldAt01 still leaves the database in its default state.
        ''' nume_coloana goes to the read while valoare_coloana goes to the header, so the two
        ''' strings must not be swapped.
        ''' </summary>
        Friend Function GetSubjectInContext(ByVal cod_distributor As Integer, ByVal nume_coloana As String, ByVal valoare_coloana As String) As App.Display.DisplaySettings

            ApplyAutoFlush02(_database, True)
            ApplyHeader02(_database, valoare_coloana)

            Try
                Return ReadFieldAt01(Me, cod_distributor, nume_coloana)

            Finally

                ApplyAutoFlush02(_database, False)
                ApplyHeader02(_database, "")

            End Try

        End Function

        ''' <summary>
        ''' Looks a subject up by an integer and a text value. Single quotes in the text are doubled
        ''' before it is embedded between quotes, so O'Neil is sent as O''Neil and cannot end the
        ''' literal early.
        ''' </summary>
        Friend Function FindSubject(ByVal as_parametru As Integer, ByVal by_parametru As String) As App.Display.DisplaySettings

            Dim multi_rows As DataTable
            Dim de_selectat As String
            Dim dp_obiect As App.Display.DisplaySettings = Nothing


            de_selectat = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAFMAdQBiAGoAZQBjAHQAIABXAEgARQBSAEUAIABbAFUAcwBlAHIAXQAgAD0AIAA=") & IntAsText07(as_parametru) & Utilities.DecodeBase64Text("IABBAE4ARAAgAFsAUwB1AGIAagBlAGMAdABdACAAPQAgACcA") & Replace(by_parametru, "'", "''") & Utilities.DecodeBase64Text("JwA=")
            multi_rows = ResolveField02(_database, de_selectat)

            If multi_rows Is Nothing Then
                Throw New ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))

            Else

                Dim rand_esantion As DataRow

                For Each rand_esantion In GetRows02(multi_rows)

                    dp_obiect = New App.Display.DisplaySettings()

                    ' Rows are filtered only when more than one comes back. Each row's Subject
                    ' column is then compared with by_parametru through CompareText01 and skipped
                    ' unless the comparison yields 0. A single row is accepted without comparison.
                    ' If several rows come back and none matches, the returned object is the blank
                    ' one created for the last row, not Nothing.
                    If GetRowCount01(GetRows02(multi_rows)) > 1 Then

                        If CompareText01(GetCellValue02(rand_esantion, Utilities.DecodeBase64Text("UwB1AGIAagBlAGMAdAA=")).ToString(), by_parametru, False) <> 0 Then

                            Continue For

                        End If

                    End If


                    ' Mapping follows the same column order and the same level-3 gate as
                    ' GetSubject, but uses the 02-numbered helpers.
                    dp_obiect.Depth = ToIntValue02(GetCellValue02(rand_esantion, Utilities.DecodeBase64Text("")))

                    WriteFieldText02(dp_obiect, GetCellValue02(rand_esantion, Utilities.DecodeBase64Text("UwB1AGIAagBlAGMAdAA=")).ToString())

                    dp_obiect.Index = ToIntValue02(GetCellValue02(rand_esantion, Utilities.DecodeBase64Text("VQBzAGUAcgA=")))

                    If _accessLevel >= 3 Then

                        dp_obiect.Width = ToIntValue02(GetCellValue02(rand_esantion, Utilities.DecodeBase64Text("UAB1AGIAbABpAHMAaABlAHIASQBkAA==")))
                        dp_obiect.Prefix = ObjectAsText02(GetCellValue02(rand_esantion, Utilities.DecodeBase64Text("")))
                        dp_obiect.Suffix = ObjectAsText02(GetCellValue02(rand_esantion, Utilities.DecodeBase64Text("QwBvAG4AdABlAG4AdABTAGUAcgBpAGEAbABDAG8AZABlAA==")))
                        dp_obiect.Height = ToIntValue02(GetCellValue02(rand_esantion, Utilities.DecodeBase64Text("VAByAGEAbgBzAGYAZQByAEYAbABhAGcA")))

                    End If

                    Exit For

                Next rand_esantion

            End If

            Return dp_obiect

        End Function

        ''' <summary>
        ''' Unlike the lesson wrappers, this leaves _accessLevel untouched, so the subject map is
        ''' gated by the caller's current level. Context mode and key are reset in Finally even if
        ''' LoadSubjectMap throws.
        ''' </summary>
        Friend Function GetSubjectMapInContext(ByVal cod_distributor As Integer, ByVal nume_coloana As String) As SortedList(Of String, App.Display.DisplaySettings)

            _database.SetContextMode(True)
            _database.SetContextKey(nume_coloana)

            Try
                Return LoadSubjectMap(cod_distributor)

            Finally

                _database.SetContextMode(False)
                _database.SetContextKey("")

            End Try

        End Function

        ''' <summary>
        ''' Appends the integer to the query directly through &amp;, then reads columns with the
        ''' DataRow indexer and implicit conversions instead of the helper functions used by the
        ''' single-row readers.
        ''' </summary>
        Friend Function LoadSubjectMap(ByVal as_parametru As Integer) As SortedList(Of String, App.Display.DisplaySettings)

            Dim toate_randurile As DataTable
            Dim de_selectat As String
            Dim dp_obiect As App.Display.DisplaySettings
            Dim spo_toate_distributorii As New SortedList(Of String, App.Display.DisplaySettings)


            de_selectat = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAFMAdQBiAGoAZQBjAHQAIABXAEgARQBSAEUAIABbAFUAcwBlAHIAXQAgAD0AIAA=") & as_parametru & Utilities.DecodeBase64Text("IABPAFIARABFAFIAIABCAFkAIABTAHUAYgBqAGUAYwB0AA==")
            toate_randurile = _database.FillTable(de_selectat)

            If toate_randurile Is Nothing Then
                Throw New ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))

            Else

                Dim rand_tabel_distributor As DataRow

                For Each rand_tabel_distributor In toate_randurile.Rows

                    dp_obiect = New App.Display.DisplaySettings()

                    ' Each assignment converts the cell implicitly, so a cell value that cannot
                    ' convert to the property's type throws here and aborts the whole map.
                    dp_obiect.Depth = rand_tabel_distributor(Utilities.DecodeBase64Text(""))

                    dp_obiect.set_Caption(rand_tabel_distributor(Utilities.DecodeBase64Text("UwB1AGIAagBlAGMAdAA=")).ToString())
                    dp_obiect.Index = rand_tabel_distributor(Utilities.DecodeBase64Text("VQBzAGUAcgA="))

                    If _accessLevel >= 3 Then

                        dp_obiect.Width = rand_tabel_distributor(Utilities.DecodeBase64Text("UAB1AGIAbABpAHMAaABlAHIASQBkAA=="))
                        dp_obiect.Prefix = rand_tabel_distributor(Utilities.DecodeBase64Text(""))
                        dp_obiect.Suffix = rand_tabel_distributor(Utilities.DecodeBase64Text("QwBvAG4AdABlAG4AdABTAGUAcgBpAGEAbABDAG8AZABlAA=="))
                        dp_obiect.Height = rand_tabel_distributor(Utilities.DecodeBase64Text("VAByAGEAbgBzAGYAZQByAEYAbABhAGcA"))

                    End If

                    ' The map is keyed by caption. A later row whose caption is already present is
                    ' dropped, so with two rows captioned A only the first one read survives.
                    ' Because SortedList orders by key, the returned order follows the captions,
                    ' not the query's ordering.
                    If Not spo_toate_distributorii.ContainsKey(dp_obiect.get_Caption()) Then

                        spo_toate_distributorii.Add(dp_obiect.get_Caption(), dp_obiect)

                    End If

                Next rand_tabel_distributor

            End If

            Return spo_toate_distributorii

        End Function

        ''' <summary>
        ''' Returns whatever ResolveColumn01 yields for the query built from decoded text and the
        ''' id. The count name describes the call site, not anything this method checks.
        ''' </summary>
        Friend Function CountSubjectsForUser(ByVal cod_distributor As Integer) As Integer

            Dim nr_randuri_afectate As Integer
            Dim comanda_sql As String


            comanda_sql = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIABDAE8AVQBOAFQAKABTAHUAYgBqAGUAYwB0ACkAIABGAFIATwBNACAAdABhAGIAUwB1AGIAagBlAGMAdAAgAFcASABFAFIARQAgAFsAVQBzAGUAcgBdACAAPQAgAA==") & IntAsText08(cod_distributor)
            nr_randuri_afectate = ResolveColumn01(_database, comanda_sql)

            Return nr_randuri_afectate

        End Function

        ''' <summary>
        ''' Same as CountSubjectsForUser but the query text carries no id, so the result comes from
        ''' ResolveColumn02 over the whole query.
        ''' </summary>
        Friend Function CountAllSubjects() As Integer

            Dim nr_randuri_selectate As Integer
            Dim de_selectat As String


            de_selectat = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIABDAE8AVQBOAFQAKABTAHUAYgBqAGUAYwB0ACkAIABGAFIATwBNACAAdABhAGIAUwB1AGIAagBlAGMAdAA=")
            nr_randuri_selectate = ResolveColumn02(_database, de_selectat)

            Return nr_randuri_selectate

        End Function

        ''' <summary>
        ''' Reads a value for ob_distributor under a temporary header, turns it into text with
        ''' IntAsText09 and back into an integer with ConvertToInt02. The conversion runs after the
        ''' Finally block, so if it fails the database context has already been restored.
        ''' </summary>
        Friend Function ResolveSubjectId(ByVal ob_distributor As App.Settings.LabelSettings, ByVal nume_coloana As String) As Integer

            Dim nr_parametrii_afectati As Integer
            Dim valoare_coloana As String

            ApplyAutoFlush03(_database, True)
            ApplyHeader03(_database, nume_coloana)


            Try
                valoare_coloana = IntAsText09(ResolveRowField(Me, ob_distributor))

            Finally

                ApplyAutoFlush03(_database, False)
                ApplyHeader03(_database, "")

            End Try


            nr_parametrii_afectati = ConvertToInt02(valoare_coloana)

            Return nr_parametrii_afectati

        End Function

#End Region


#Region "Lesson"

        ''' <summary>
        ''' Throws before building anything when ob_distributor is Nothing. The value from
        ''' ReadRowValue01 goes inside quotes with its quotes doubled, and Offset is appended
        ''' unquoted. The method returns ResolveIndex04's result unchanged.
        ''' </summary>
        Friend Function AddLesson(ByVal ob_distributor As App.Settings.LabelSettings) As Integer

            Dim nr_locatii_afectate As Integer
            Dim comanda_sql As String

            If ob_distributor Is Nothing Then
                Throw New ArgumentNullException(Utilities.DecodeBase64Text(""))
            End If


            comanda_sql = Utilities.DecodeBase64Text("SQBOAFMARQBSAFQAIABJAE4AVABPACAAdABhAGIATABlAHMAcwBvAG4AIAAoAEwAZQBzAHMAbwBuACwAIABTAHUAYgBqAGUAYwB0ACkAIABWAGEAbAB1AGUAcwAgACgAJwA=")
            comanda_sql = JoinTriple05(comanda_sql, Replace(CStr(ReadRowValue01(ob_distributor)), "'", "''"), Utilities.DecodeBase64Text("JwAsACAA"))
            comanda_sql = JoinTriple05(comanda_sql, IntAsText10(ob_distributor.Offset), Utilities.DecodeBase64Text("KQA="))

            nr_locatii_afectate = ResolveIndex04(_database, comanda_sql)

            Return nr_locatii_afectate

        End Function

        ''' <summary>
        ''' Builds two commands that both use the same id text, element 0 before element 1, and
        ''' passes the pair to ResolveRecordCount02 in that order. The method returns True only when
        ''' the returned number is above 0, so a result of 0 or less yields False.
        ''' </summary>
        Friend Function DeleteCardsForLesson(ByVal distributor As Integer) As Boolean

            Dim exista_doua_sau_mai_tipuri As Boolean
            Dim NrTipuriDistributor As Integer
            Dim comanda_sql() As String

            comanda_sql = New String(1) {}
            comanda_sql(0) = Utilities.DecodeBase64Text("RABFAEwARQBUAEUAIABGAFIATwBNACAAdABhAGIAQwBhAHIAZAAgAFcASABFAFIARQAgAEwAZQBzAHMAbwBuACAAPQAgAA==") & IntAsText11(distributor)
            comanda_sql(1) = Utilities.DecodeBase64Text("RABFAEwARQBUAEUAIABGAFIATwBNACAAdABhAGIATABlAHMAcwBvAG4AIABXAEgARQBSAEUAIABpAGQAIAA9ACAA") & IntAsText11(distributor)
            NrTipuriDistributor = ResolveRecordCount02(_database, comanda_sql)
            exista_doua_sau_mai_tipuri = NrTipuriDistributor > 0

            Return exista_doua_sau_mai_tipuri

        End Function

        ''' <summary>
        ''' The quoted value comes from ReadRowValue02 with its quotes doubled, Offset fills the
        ''' second assignment and Count fills the final condition. The result is True only when
        ''' ResolveIndex05 reports more than 0, so an id that matches nothing returns False rather
        ''' than throwing.
        ''' </summary>
        Friend Function UpdateLesson(ByVal ob_distributor As App.Settings.LabelSettings) As Boolean

            Dim nr_locatii_afectate As Integer
            Dim comanda_sql As String

            If ob_distributor Is Nothing Then
                Throw New ArgumentNullException(Utilities.DecodeBase64Text(""))
            End If


            comanda_sql = Utilities.DecodeBase64Text("VQBQAEQAQQBUAEUAIAB0AGEAYgBMAGUAcwBzAG8AbgAgAFMARQBUAA==")
            comanda_sql = JoinQuad04(comanda_sql, Utilities.DecodeBase64Text("IABbAEwAZQBzAHMAbwBuAF0AIAA9ACAAJwA="), Replace(CStr(ReadRowValue02(ob_distributor)), "'", "''"), Utilities.DecodeBase64Text("JwAsACAA"))
            comanda_sql = JoinTriple06(comanda_sql, Utilities.DecodeBase64Text("IABbAFMAdQBiAGoAZQBjAHQAXQAgAD0AIAA="), IntAsText12(ob_distributor.Offset))
            comanda_sql = JoinTriple06(comanda_sql, Utilities.DecodeBase64Text("IABXAEgARQBSAEUAIABpAGQAIAA9ACAA"), IntAsText12(ob_distributor.Count))

            nr_locatii_afectate = ResolveIndex05(_database, comanda_sql)

            Return nr_locatii_afectate > 0

        End Function

        ''' <summary>
        ''' Saves _accessLevel, applies _defaultScopeLevel for the delegated read and restores the
        ''' saved level in Finally before clearing the header and auto-flush state. The order inside
        ''' Finally does not matter for correctness, but all three resets must stay there so an
        ''' exception cannot leak the temporary level.
        ''' </summary>
        Friend Function GetLessonInContext(ByVal as_parametru As Integer, ByVal nume_coloana As String, ByVal valoare_coloana As String) As App.Settings.LabelSettings

            ApplyAutoFlush04(_database, True)
            ApplyHeader04(_database, valoare_coloana)

            Dim valoare_veche As Integer = _accessLevel
            _accessLevel = _defaultScopeLevel

            Try
                Return ReadFieldAt02(Me, as_parametru, nume_coloana)

            Finally

                _accessLevel = valoare_veche
                ApplyAutoFlush04(_database, False)
                ApplyHeader04(_database, "")

            End Try

        End Function

        ''' <summary>
        ''' Builds the query from five pieces joined by JoinArray02: decoded text, the id, decoded
        ''' text, the caller's text with quotes doubled, and a closing piece. It maps at most one
        ''' row.
        ''' </summary>
        Friend Function LoadLesson(ByVal as_parametru As Integer, ByVal nume_coloana As String) As App.Settings.LabelSettings

            Dim multi_rows As DataTable
            Dim ob_distributor As App.Settings.LabelSettings = Nothing
            Dim de_selectat As String
            Dim element_comanda_sql() As String


            element_comanda_sql = New String(4) {}


            element_comanda_sql(0) = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAEwAZQBzAHMAbwBuACAAVwBIAEUAUgBFACAAUwB1AGIAagBlAGMAdAAgAD0AIAA=")


            element_comanda_sql(1) = IntAsText13(as_parametru)


            element_comanda_sql(2) = Utilities.DecodeBase64Text("IABBAE4ARAAgAFsATABlAHMAcwBvAG4AXQAgAD0AIAAnAA==")


            element_comanda_sql(3) = Replace(nume_coloana, "'", "''")


            element_comanda_sql(4) = Utilities.DecodeBase64Text("JwA=")

            de_selectat = JoinArray02(element_comanda_sql)

            multi_rows = ResolveField03(_database, de_selectat)


            If multi_rows Is Nothing Then
                Throw New ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))

            Else

                Dim rand_esantion As DataRow

                For Each rand_esantion In GetRows03(multi_rows)

                    ob_distributor = New App.Settings.LabelSettings()

                    ' As in FindSubject, the text comparison runs only when more than one row is
                    ' returned. When several rows come back and none matches, a blank
                    ' LabelSettings is returned instead of Nothing.
                    If GetRowCount02(GetRows03(multi_rows)) > 1 Then

                        If CompareText02(GetCellValue03(rand_esantion, Utilities.DecodeBase64Text("")).ToString(), nume_coloana, False) <> 0 Then

                            Continue For

                        End If

                    End If


                    ob_distributor.Count = ToIntValue03(GetCellValue03(rand_esantion, Utilities.DecodeBase64Text("")))

                    SetSourceName01(ob_distributor, GetCellValue03(rand_esantion, Utilities.DecodeBase64Text("")).ToString())

                    ob_distributor.Offset = ToIntValue03(GetCellValue03(rand_esantion, Utilities.DecodeBase64Text("UwB1AGIAagBlAGMAdAA=")))

                    ' Optional columns are tested for null before reading, so a null cell leaves
                    ' Prefix or Suffix at the LabelSettings default instead of failing conversion.
                    If Not IsCellNull01(rand_esantion, Utilities.DecodeBase64Text("RABpAGMAdABRAHUAZQBzAHQAaQBvAG4A")) Then

                        ob_distributor.Prefix = ObjectAsText03(GetCellValue03(rand_esantion, Utilities.DecodeBase64Text("RABpAGMAdABRAHUAZQBzAHQAaQBvAG4A")))

                    End If


                    If Not IsCellNull01(rand_esantion, Utilities.DecodeBase64Text("RABpAGMAdABBAG4AcwB3AGUAcgA=")) Then

                        ob_distributor.Suffix = ObjectAsText03(GetCellValue03(rand_esantion, Utilities.DecodeBase64Text("RABpAGMAdABBAG4AcwB3AGUAcgA=")))

                    End If


                    ' At level 2 or above the two extra text columns are copied with surrounding
                    ' whitespace trimmed, each only when its cell is not null.
                    If _accessLevel >= 2 Then

                        If Not IsCellNull01(rand_esantion, Utilities.DecodeBase64Text("RABpAGMAdABRAFMAZQBuAHQAUwBlAGEAcgBjAGgA")) Then

                            ob_distributor.Header = TrimText01(GetCellValue03(rand_esantion, Utilities.DecodeBase64Text("RABpAGMAdABRAFMAZQBuAHQAUwBlAGEAcgBjAGgA")).ToString())

                        End If


                        If Not IsCellNull01(rand_esantion, Utilities.DecodeBase64Text("RABpAGMAdABBAFMAZQBuAHQAUwBlAGEAcgBjAGgA")) Then

                            ob_distributor.Footer = TrimText01(GetCellValue03(rand_esantion, Utilities.DecodeBase64Text("RABpAGMAdABBAFMAZQBuAHQAUwBlAGEAcgBjAGgA")).ToString())

                        End If

                    End If

                    ' Only the first accepted row is used; later rows are ignored even if they
                    ' also match.
                    Exit For

                Next rand_esantion

            End If

            Return ob_distributor

        End Function

        ''' <summary>
        ''' Sets context mode, key and table, and swaps _accessLevel for _defaultScopeLevel, before
        ''' LoadLessonMap runs. Finally restores the level and clears the mode, key and table, so a
        ''' failing load cannot leave the table context set for later queries.
        ''' </summary>
        Friend Function GetLessonMapInContext(ByVal cod_distributor As Integer, ByVal nume_coloana As String, ByVal nume_tabel As String) As SortedList(Of String, App.Settings.LabelSettings)

            _database.SetContextMode(True)
            _database.SetContextKey(nume_coloana)

            Dim valoare_veche_lungime_string As Integer = _accessLevel
            _accessLevel = _defaultScopeLevel
            _database.SetContextTable(nume_tabel)

            Try
                Return LoadLessonMap(cod_distributor)

            Finally

                _accessLevel = valoare_veche_lungime_string
                _database.SetContextMode(False)
                _database.SetContextKey("")
                _database.SetContextTable("")

            End Try

        End Function

        ''' <summary>
        ''' Appends the integer directly into the query and maps every returned row with the DataRow
        ''' indexer and IsNull. Unlike LoadLesson, it does not filter rows by text.
        ''' </summary>
        Friend Function LoadLessonMap(ByVal cod_distributor As Integer) As SortedList(Of String, App.Settings.LabelSettings)

            Dim toate_randurile As DataTable
            Dim ob_distributor As App.Settings.LabelSettings
            Dim de_selectat As String
            Dim spv_toate_locatiile_distributie As New SortedList(Of String, App.Settings.LabelSettings)


            de_selectat = Utilities.DecodeBase64Text("UwBFAEwARQBDAFQAIAAqACAARgBSAE8ATQAgAHQAYQBiAEwAZQBzAHMAbwBuACAAVwBIAEUAUgBFACAAUwB1AGIAagBlAGMAdAAgAD0AIAA=") & cod_distributor & Utilities.DecodeBase64Text("IABPAFIARABFAFIAIABCAFkAIABMAGUAcwBzAG8AbgA=")
            toate_randurile = _database.FillTable(de_selectat)

            If toate_randurile Is Nothing Then
                Throw New ArgumentNullException(Utilities.DecodeBase64Text("ZABhAHQAYQBUAGEAYgBsAGUA"))

            Else

                Dim rand_tabel_distributor As DataRow

                For Each rand_tabel_distributor In toate_randurile.Rows

                    ob_distributor = New App.Settings.LabelSettings()

                    ob_distributor.Count = rand_tabel_distributor(Utilities.DecodeBase64Text(""))

                    ob_distributor.SetLabel(rand_tabel_distributor(Utilities.DecodeBase64Text("")).ToString())

                    ob_distributor.Offset = rand_tabel_distributor(Utilities.DecodeBase64Text("UwB1AGIAagBlAGMAdAA="))

                    If Not rand_tabel_distributor.IsNull(Utilities.DecodeBase64Text("RABpAGMAdABRAHUAZQBzAHQAaQBvAG4A")) Then

                        ob_distributor.Prefix = rand_tabel_distributor(Utilities.DecodeBase64Text("RABpAGMAdABRAHUAZQBzAHQAaQBvAG4A"))

                    End If


                    If Not rand_tabel_distributor.IsNull(Utilities.DecodeBase64Text("RABpAGMAdABBAG4AcwB3AGUAcgA=")) Then

                        ob_distributor.Suffix = rand_tabel_distributor(Utilities.DecodeBase64Text("RABpAGMAdABBAG4AcwB3AGUAcgA="))

                    End If


                    ' With the wrappers active, this gate reads _defaultScopeLevel rather than the
                    ' caller's level, because LoadLessonMap sees only the field.
                    If _accessLevel >= 2 Then

                        If Not rand_tabel_distributor.IsNull(Utilities.DecodeBase64Text("RABpAGMAdABRAFMAZQBuAHQAUwBlAGEAcgBjAGgA")) Then

                            ob_distributor.Header = rand_tabel_distributor(Utilities.DecodeBase64Text("RABpAGMAdABRAFMAZQBuAHQAUwBlAGEAcgBjAGgA")).ToString().Trim

                        End If


                        If Not rand_tabel_distributor.IsNull(Utilities.DecodeBase64Text("RABpAGMAdABBAFMAZQBuAHQAUwBlAGEAcgBjAGgA")) Then

                            ob_distributor.Footer = rand_tabel_distributor(Utilities.DecodeBase64Text("RABpAGMAdABBAFMAZQBuAHQAUwBlAGEAcgBjAGgA")).ToString().Trim

                        End If

                    End If


                    ' A later row whose label is already present is dropped, so the first row read
                    ' wins. The returned map is ordered by label text.
                    If Not spv_toate_locatiile_distributie.ContainsKey(ob_distributor.GetLabel()) Then

                        spv_toate_locatiile_distributie.Add(ob_distributor.GetLabel(), ob_distributor)

                    End If

                Next rand_tabel_distributor

            End If

            Return spv_toate_locatiile_distributie

        End Function

        ''' <summary>
        ''' Uses the same context setup and teardown as GetLessonMapInContext but delegates to
        ''' GetPagesByIds, passing the ArrayList through unchanged. What filtering the list applies
        ''' is decided there, not here.
        ''' </summary>
        Friend Function LoadLessonsWithFilter(ByVal cod_distributor As Integer, ByVal toate_coloanele As ArrayList, ByVal nume_coloana As String, ByVal nume_tabel As String) As SortedList(Of String, App.Settings.LabelSettings)

            _database.SetContextMode(True)
            _database.SetContextKey(nume_coloana)

            Dim valoare_veche As Integer = _accessLevel
            _accessLevel = _defaultScopeLevel

            _database.SetContextTable(nume_tabel)


            Try
                Return GetPagesByIds(cod_distributor, toate_coloanele)

            Finally

                _accessLevel = valoare_veche
                _database.SetContextMode(False)
                _database.SetContextKey("")
                _database.SetContextTable("")

            End Try

        End Function

#End Region


    End Class
End Namespace
