Option Strict Off
Option Explicit On

Namespace App.Resources
''' <summary>
''' Texts the callers read by their plain names; each is stored in the resources under that name.
''' </summary>
Partial Friend Class Strings2
    
    ''' <summary>
    ''' The key "CardCaption" is a literal inside the getter, so renaming the property alone leaves
    ''' the stored name unchanged.
    ''' </summary>
    Friend Shared ReadOnly Property CardCaption() As String
        Get
            ' GetString already returns a String, so the CType converts nothing; an absent key
            ' comes back as Nothing rather than an exception.
            Return CType(ResourceManager.GetString("CardCaption", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Every read runs a fresh lookup; this getter keeps no copy of the text between calls.
    ''' </summary>
    Friend Shared ReadOnly Property CardCountText() As String
        Get
            ' With resourceCulture set to Nothing, GetString uses the current thread's UI culture.
            Return CType(ResourceManager.GetString("CardCountText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Fallback runs from the specific culture to its neutral parent and then to the default
    ''' resources before giving up.
    ''' </summary>
    Friend Shared ReadOnly Property CardEditDuplicateText() As String
        Get
            Return CType(ResourceManager.GetString("CardEditDuplicateText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Caption and text for the read-only case are two keys, so either can exist while the other is
    ''' missing.
    ''' </summary>
    Friend Shared ReadOnly Property CardEditReadOnlyCaption() As String
        Get
            Return CType(ResourceManager.GetString("CardEditReadOnlyCaption", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Shared, ReadOnly and Friend: any code in this assembly can read the text and none can
    ''' replace it.
    ''' </summary>
    Friend Shared ReadOnly Property CardEditReadOnlyText() As String
        Get
            Return CType(ResourceManager.GetString("CardEditReadOnlyText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' If the entry stored under this name is not a string, GetString throws
    ''' InvalidOperationException instead.
    ''' </summary>
    Friend Shared ReadOnly Property CardEditSaveFailedText() As String
        Get
            Return CType(ResourceManager.GetString("CardEditSaveFailedText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' The literal must match the resource name exactly, plural "Cards" and all, for the lookup to
    ''' find it.
    ''' </summary>
    Friend Shared ReadOnly Property CardsDeletedCountText() As String
        Get
            Return CType(ResourceManager.GetString("CardsDeletedCountText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' When no resource set can be found at all, GetString throws MissingManifestResourceException
    ''' rather than returning Nothing.
    ''' </summary>
    Friend Shared ReadOnly Property CardsLoadErrorText() As String
        Get
            Return CType(ResourceManager.GetString("CardsLoadErrorText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' The property holds no field of its own; its value exists only in the compiled resources.
    ''' </summary>
    Friend Shared ReadOnly Property CardsNotMovedText() As String
        Get
            Return CType(ResourceManager.GetString("CardsNotMovedText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' DefaultText goes through the same manager and culture as every other property in this file;
    ''' only the key differs.
    ''' </summary>
    Friend Shared ReadOnly Property DefaultText() As String
        Get
            Return CType(ResourceManager.GetString("DefaultText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' DeleteCardsCaption and DeleteCardsQuestionText are paired only by name; each is fetched on
    ''' its own.
    ''' </summary>
    Friend Shared ReadOnly Property DeleteCardsCaption() As String
        Get
            Return CType(ResourceManager.GetString("DeleteCardsCaption", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Assigning a different resourceCulture before the next read changes the language of the
    ''' returned text.
    ''' </summary>
    Friend Shared ReadOnly Property DeleteCardsQuestionText() As String
        Get
            Return CType(ResourceManager.GetString("DeleteCardsQuestionText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Subject deletion draws on three keys here: this caption and two question texts.
    ''' </summary>
    Friend Shared ReadOnly Property DeleteSubjectCaption() As String
        Get
            Return CType(ResourceManager.GetString("DeleteSubjectCaption", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Distinct from DeleteSubjectQuestionText; the longer key has to be spelled in full to be
    ''' found.
    ''' </summary>
    Friend Shared ReadOnly Property DeleteSubjectLessonsQuestionText() As String
        Get
            Return CType(ResourceManager.GetString("DeleteSubjectLessonsQuestionText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' The shorter of the two subject-deletion questions; it shares no storage with the lessons
    ''' variant.
    ''' </summary>
    Friend Shared ReadOnly Property DeleteSubjectQuestionText() As String
        Get
            Return CType(ResourceManager.GetString("DeleteSubjectQuestionText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' EditCardCaption and CardCaption are different entries; a missing one never falls back to the
    ''' other.
    ''' </summary>
    Friend Shared ReadOnly Property EditCardCaption() As String
        Get
            Return CType(ResourceManager.GetString("EditCardCaption", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' FileAccessFileMessage and FileAccessMessage differ only by the inner "File", and each is
    ''' fetched under its own name.
    ''' </summary>
    Friend Shared ReadOnly Property FileAccessFileMessage() As String
        Get
            Return CType(ResourceManager.GetString("FileAccessFileMessage", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' If both file-access entries exist, editing one in the resources leaves the other untouched.
    ''' </summary>
    Friend Shared ReadOnly Property FileAccessMessage() As String
        Get
            Return CType(ResourceManager.GetString("FileAccessMessage", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' No suffix is appended: the stored name is exactly "FileNotFound".
    ''' </summary>
    Friend Shared ReadOnly Property FileNotFound() As String
        Get
            Return CType(ResourceManager.GetString("FileNotFound", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Though named like a method, GetMessage is a property; reading it performs the lookup and
    ''' takes no argument.
    ''' </summary>
    Friend Shared ReadOnly Property GetMessage() As String
        Get
            Return CType(ResourceManager.GetString("GetMessage", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' GetText is likewise a property with no parameters; each read returns the current text for
    ''' its key.
    ''' </summary>
    Friend Shared ReadOnly Property GetText() As String
        Get
            Return CType(ResourceManager.GetString("GetText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' HintText follows the same pattern: fixed key, current culture, Nothing if absent.
    ''' </summary>
    Friend Shared ReadOnly Property HintText() As String
        Get
            Return CType(ResourceManager.GetString("HintText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' ItemText and ItemTextB are separate entries; the trailing "B" is part of the key.
    ''' </summary>
    Friend Shared ReadOnly Property ItemText() As String
        Get
            Return CType(ResourceManager.GetString("ItemText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' A missing "ItemTextB" yields Nothing even when "ItemText" exists, since no partial match is
    ''' tried.
    ''' </summary>
    Friend Shared ReadOnly Property ItemTextB() As String
        Get
            Return CType(ResourceManager.GetString("ItemTextB", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' The entries starting with Learn share a prefix only; each is looked up on its own.
    ''' </summary>
    Friend Shared ReadOnly Property LearnCaption() As String
        Get
            Return CType(ResourceManager.GetString("LearnCaption", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Fetched on demand, so an error text costs a lookup only when some code actually reads it.
    ''' </summary>
    Friend Shared ReadOnly Property LearnCardLoadErrorText() As String
        Get
            Return CType(ResourceManager.GetString("LearnCardLoadErrorText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' A missing key gives Nothing, and String.Format throws ArgumentNullException on a Nothing
    ''' format, so a gap here fails wherever this text is used as a format.
    ''' </summary>
    Friend Shared ReadOnly Property LearnCardsToDoFormat() As String
        Get
            Return CType(ResourceManager.GetString("LearnCardsToDoFormat", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Returned exactly as stored; no trimming or formatting happens in the getter.
    ''' </summary>
    Friend Shared ReadOnly Property LearnContinueMenu() As String
        Get
            Return CType(ResourceManager.GetString("LearnContinueMenu", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' The finish texts come in Bravo, Done, LessonDone and Stop variants, each a separate key.
    ''' </summary>
    Friend Shared ReadOnly Property LearnFinishTextBravo() As String
        Get
            Return CType(ResourceManager.GetString("LearnFinishTextBravo", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Done and LessonDone are distinct keys; neither text is built from the other.
    ''' </summary>
    Friend Shared ReadOnly Property LearnFinishTextDone() As String
        Get
            Return CType(ResourceManager.GetString("LearnFinishTextDone", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LearnFinishTextLessonDone() As String
        Get
            Return CType(ResourceManager.GetString("LearnFinishTextLessonDone", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LearnFinishTextStop() As String
        Get
            Return CType(ResourceManager.GetString("LearnFinishTextStop", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' The finish titles have Bravo, Done and Stop keys but no LessonDone title among these
    ''' properties.
    ''' </summary>
    Friend Shared ReadOnly Property LearnFinishTitleBravo() As String
        Get
            Return CType(ResourceManager.GetString("LearnFinishTitleBravo", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Titles and texts for the same finish case are separate lookups, so one can change without
    ''' the other.
    ''' </summary>
    Friend Shared ReadOnly Property LearnFinishTitleDone() As String
        Get
            Return CType(ResourceManager.GetString("LearnFinishTitleDone", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LearnFinishTitleStop() As String
        Get
            Return CType(ResourceManager.GetString("LearnFinishTitleStop", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' LearnKnownMenu and LearnNotKnownMenu are unrelated keys; the Not is part of the second name.
    ''' </summary>
    Friend Shared ReadOnly Property LearnKnownMenu() As String
        Get
            Return CType(ResourceManager.GetString("LearnKnownMenu", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LearnLevelErrorText() As String
        Get
            Return CType(ResourceManager.GetString("LearnLevelErrorText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Like the other Format entries, its value is returned raw; any filling in is left to the
    ''' caller.
    ''' </summary>
    Friend Shared ReadOnly Property LearnLevelFormat() As String
        Get
            Return CType(ResourceManager.GetString("LearnLevelFormat", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' LearnNextMenu is read like its neighbours, with no argument and no fallback.
    ''' </summary>
    Friend Shared ReadOnly Property LearnNextMenu() As String
        Get
            Return CType(ResourceManager.GetString("LearnNextMenu", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' A different entry from NewCardNoSoundText, so the two can be worded independently.
    ''' </summary>
    Friend Shared ReadOnly Property LearnNoSoundText() As String
        Get
            Return CType(ResourceManager.GetString("LearnNoSoundText", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LearnNotKnownMenu() As String
        Get
            Return CType(ResourceManager.GetString("LearnNotKnownMenu", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Resolved at read time, so a culture change made after startup is reflected here.
    ''' </summary>
    Friend Shared ReadOnly Property LearnOpenErrorText() As String
        Get
            Return CType(ResourceManager.GetString("LearnOpenErrorText", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LearnPauseMenu() As String
        Get
            Return CType(ResourceManager.GetString("LearnPauseMenu", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Format-named like LearnLevelFormat; the getter supplies no arguments and no fallback text.
    ''' </summary>
    Friend Shared ReadOnly Property LearnSlideTimeFormat() As String
        Get
            Return CType(ResourceManager.GetString("LearnSlideTimeFormat", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' The lookup names a singular Lesson key; LessonsLoadErrorText below uses the plural form.
    ''' </summary>
    Friend Shared ReadOnly Property LessonCaption() As String
        Get
            Return CType(ResourceManager.GetString("LessonCaption", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LessonsLoadErrorText() As String
        Get
            Return CType(ResourceManager.GetString("LessonsLoadErrorText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' If the resource value is empty, an empty string is returned, not Nothing.
    ''' </summary>
    Friend Shared ReadOnly Property LevelNotAllowedText() As String
        Get
            Return CType(ResourceManager.GetString("LevelNotAllowedText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' A generic name, but still one fixed key; nothing here picks among messages.
    ''' </summary>
    Friend Shared ReadOnly Property MessageText() As String
        Get
            Return CType(ResourceManager.GetString("MessageText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' MoveCardsCaption and MoveCardsQuestionText are paired by name only.
    ''' </summary>
    Friend Shared ReadOnly Property MoveCardsCaption() As String
        Get
            Return CType(ResourceManager.GetString("MoveCardsCaption", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MoveCardsQuestionText() As String
        Get
            Return CType(ResourceManager.GetString("MoveCardsQuestionText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Returned as stored; the getter neither trims nor checks for an empty string.
    ''' </summary>
    Friend Shared ReadOnly Property NamedText() As String
        Get
            Return CType(ResourceManager.GetString("NamedText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' For each NewCard missing case (Answer, Question, Text) there is a Caption key and a Text
    ''' key, fetched separately.
    ''' </summary>
    Friend Shared ReadOnly Property NewCardAnswerMissingCaption() As String
        Get
            Return CType(ResourceManager.GetString("NewCardAnswerMissingCaption", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property NewCardAnswerMissingText() As String
        Get
            Return CType(ResourceManager.GetString("NewCardAnswerMissingText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Nothing when absent, which any String.Format call on it would reject with
    ''' ArgumentNullException.
    ''' </summary>
    Friend Shared ReadOnly Property NewCardCountFormat() As String
        Get
            Return CType(ResourceManager.GetString("NewCardCountFormat", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' The three Exists questions have their own keys, while only this one Exists caption is
    ''' defined here.
    ''' </summary>
    Friend Shared ReadOnly Property NewCardExistsCaption() As String
        Get
            Return CType(ResourceManager.GetString("NewCardExistsCaption", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property NewCardExistsQuestion() As String
        Get
            Return CType(ResourceManager.GetString("NewCardExistsQuestion", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Forward and Reverse variants are stored apart from the plain Exists question.
    ''' </summary>
    Friend Shared ReadOnly Property NewCardForwardExistsQuestion() As String
        Get
            Return CType(ResourceManager.GetString("NewCardForwardExistsQuestion", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property NewCardNoSoundText() As String
        Get
            Return CType(ResourceManager.GetString("NewCardNoSoundText", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property NewCardQuestionMissingCaption() As String
        Get
            Return CType(ResourceManager.GetString("NewCardQuestionMissingCaption", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property NewCardQuestionMissingText() As String
        Get
            Return CType(ResourceManager.GetString("NewCardQuestionMissingText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' RemoveSound caption and question are separate keys, like the other caption pairs here.
    ''' </summary>
    Friend Shared ReadOnly Property NewCardRemoveSoundCaption() As String
        Get
            Return CType(ResourceManager.GetString("NewCardRemoveSoundCaption", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property NewCardRemoveSoundQuestion() As String
        Get
            Return CType(ResourceManager.GetString("NewCardRemoveSoundQuestion", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property NewCardReverseExistsQuestion() As String
        Get
            Return CType(ResourceManager.GetString("NewCardReverseExistsQuestion", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' A caller that stores the returned string keeps the old text after a culture change; only a
    ''' new read picks up the new one.
    ''' </summary>
    Friend Shared ReadOnly Property NewCardSaveMenu() As String
        Get
            Return CType(ResourceManager.GetString("NewCardSaveMenu", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property NewCardSoundCaption() As String
        Get
            Return CType(ResourceManager.GetString("NewCardSoundCaption", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property NewCardTextMissingCaption() As String
        Get
            Return CType(ResourceManager.GetString("NewCardTextMissingCaption", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property NewCardTextMissingText() As String
        Get
            Return CType(ResourceManager.GetString("NewCardTextMissingText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Trial-limit caption and text are two keys; SubjectTrialLimitText has no caption of its own
    ''' here.
    ''' </summary>
    Friend Shared ReadOnly Property NewCardTrialLimitCaption() As String
        Get
            Return CType(ResourceManager.GetString("NewCardTrialLimitCaption", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property NewCardTrialLimitText() As String
        Get
            Return CType(ResourceManager.GetString("NewCardTrialLimitText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Not the same entry as SubjectNameMissingText; the New prefix makes a different key.
    ''' </summary>
    Friend Shared ReadOnly Property NewSubjectNameMissingText() As String
        Get
            Return CType(ResourceManager.GetString("NewSubjectNameMissingText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Only a text entry under this name; the getter reads it through the manager like the rest.
    ''' </summary>
    Friend Shared ReadOnly Property NotCachedInMemory() As String
        Get
            Return CType(ResourceManager.GetString("NotCachedInMemory", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property NoticeText() As String
        Get
            Return CType(ResourceManager.GetString("NoticeText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' OperationExceptionMessage and OperationMessage differ by Exception in the key; each lookup
    ''' is exact.
    ''' </summary>
    Friend Shared ReadOnly Property OperationExceptionMessage() As String
        Get
            Return CType(ResourceManager.GetString("OperationExceptionMessage", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property OperationMessage() As String
        Get
            Return CType(ResourceManager.GetString("OperationMessage", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' PrimaryText and SecondaryText are independent entries; nothing links their values.
    ''' </summary>
    Friend Shared ReadOnly Property PrimaryText() As String
        Get
            Return CType(ResourceManager.GetString("PrimaryText", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PromptText() As String
        Get
            Return CType(ResourceManager.GetString("PromptText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Singular Card here, plural Cards in PublisherCardsKeptText; the spelling must match the
    ''' stored names.
    ''' </summary>
    Friend Shared ReadOnly Property PublisherCardNotEditableText() As String
        Get
            Return CType(ResourceManager.GetString("PublisherCardNotEditableText", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PublisherCardsKeptText() As String
        Get
            Return CType(ResourceManager.GetString("PublisherCardsKeptText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Caption and question for renaming are separate keys, read with the same culture.
    ''' </summary>
    Friend Shared ReadOnly Property RenameSubjectCaption() As String
        Get
            Return CType(ResourceManager.GetString("RenameSubjectCaption", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property RenameSubjectQuestionText() As String
        Get
            Return CType(ResourceManager.GetString("RenameSubjectQuestionText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' The four Resource entries differ by Exception or Load and by an optional Directory or File
    ''' part; each is an exact key.
    ''' </summary>
    Friend Shared ReadOnly Property ResourceExceptionDirectoryMessage() As String
        Get
            Return CType(ResourceManager.GetString("ResourceExceptionDirectoryMessage", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ResourceExceptionMessage() As String
        Get
            Return CType(ResourceManager.GetString("ResourceExceptionMessage", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ResourceLoadFileMessage() As String
        Get
            Return CType(ResourceManager.GetString("ResourceLoadFileMessage", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ResourceLoadMessage() As String
        Get
            Return CType(ResourceManager.GetString("ResourceLoadMessage", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property SecondaryText() As String
        Get
            Return CType(ResourceManager.GetString("SecondaryText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' SelectOneCardText and SelectOnlyOneCardText differ by one word and are distinct keys.
    ''' </summary>
    Friend Shared ReadOnly Property SelectOneCardText() As String
        Get
            Return CType(ResourceManager.GetString("SelectOneCardText", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property SelectOnlyOneCardText() As String
        Get
            Return CType(ResourceManager.GetString("SelectOnlyOneCardText", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property SelectedCardsText() As String
        Get
            Return CType(ResourceManager.GetString("SelectedCardsText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Plain lookup; a Nothing result is the caller's to handle.
    ''' </summary>
    Friend Shared ReadOnly Property StatusText() As String
        Get
            Return CType(ResourceManager.GetString("StatusText", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property SubjectCaption() As String
        Get
            Return CType(ResourceManager.GetString("SubjectCaption", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' SubjectExistsText and SubjectNameTakenText are separate entries; neither getter refers to
    ''' the other.
    ''' </summary>
    Friend Shared ReadOnly Property SubjectExistsText() As String
        Get
            Return CType(ResourceManager.GetString("SubjectExistsText", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property SubjectLoadErrorText() As String
        Get
            Return CType(ResourceManager.GetString("SubjectLoadErrorText", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property SubjectNameMissingText() As String
        Get
            Return CType(ResourceManager.GetString("SubjectNameMissingText", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property SubjectNameTakenText() As String
        Get
            Return CType(ResourceManager.GetString("SubjectNameTakenText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' The SubjectNot entries (Deleted, Renamed, Selected) are three keys with no shared value.
    ''' </summary>
    Friend Shared ReadOnly Property SubjectNotDeletedText() As String
        Get
            Return CType(ResourceManager.GetString("SubjectNotDeletedText", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property SubjectNotRenamedText() As String
        Get
            Return CType(ResourceManager.GetString("SubjectNotRenamedText", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property SubjectNotSelectedText() As String
        Get
            Return CType(ResourceManager.GetString("SubjectNotSelectedText", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property SubjectTrialLimitText() As String
        Get
            Return CType(ResourceManager.GetString("SubjectTrialLimitText", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property SummaryText() As String
        Get
            Return CType(ResourceManager.GetString("SummaryText", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TitleText() As String
        Get
            Return CType(ResourceManager.GetString("TitleText", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' TrialCaption is a separate key from NewCardTrialLimitCaption.
    ''' </summary>
    Friend Shared ReadOnly Property TrialCaption() As String
        Get
            Return CType(ResourceManager.GetString("TrialCaption", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' pex, pfb, pff, phb and phk are read the same way as the named entries, under keys equal to
    ''' their names.
    ''' </summary>
    Friend Shared ReadOnly Property pex() As String
        Get
            Return CType(ResourceManager.GetString("pex", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Each short key must match its stored name exactly; pff and pfb differ in one letter.
    ''' </summary>
    Friend Shared ReadOnly Property pfb() As String
        Get
            Return CType(ResourceManager.GetString("pfb", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property pff() As String
        Get
            Return CType(ResourceManager.GetString("pff", resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property phb() As String
        Get
            Return CType(ResourceManager.GetString("phb", resourceCulture),String)
        End Get
    End Property
    
    ''' <summary>
    ''' The last short entry; like all here, a missing key returns Nothing.
    ''' </summary>
    Friend Shared ReadOnly Property phk() As String
        Get
            Return CType(ResourceManager.GetString("phk", resourceCulture),String)
        End Get
    End Property
End Class
End Namespace
