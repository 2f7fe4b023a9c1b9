Namespace Quiz
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Forwards the flag to the form's SetWaitCursor. As with every MainForm forwarder here, the
    ''' Object argument must really be a MainForm: any other type makes DirectCast throw
    ''' InvalidCastException, and Nothing gets through the cast but then throws
    ''' NullReferenceException on the call.
    ''' </summary>
    Friend Shared Sub ApplyCardEditState(ByVal form As Object, ByVal value As Boolean)
        DirectCast(form, MainForm).SetWaitCursor(value)
    End Sub

    ''' <summary>
    ''' Shows or hides panMC through SetChoicePanelVisible. That method also hands tab index 1 to
    ''' whichever of panMC and txtAnswer ends up in use, so passing False gives txtAnswer index 1.
    ''' </summary>
    Friend Shared Sub ApplyIrvState(ByVal form As Object, ByVal value As Boolean)
        DirectCast(form, MainForm).SetChoicePanelVisible(value)
    End Sub

    ''' <summary>
    ''' Sets the form's menu bar. The form only has to be a Form, not a MainForm. DirectCast of
    ''' Nothing yields Nothing, so passing Nothing as the menu removes the bar instead of throwing.
    ''' </summary>
    Friend Shared Sub AssignFormMenu(ByVal form As Object, ByVal menu As Object)
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    ''' <summary>
    ''' Moves the control to the top of its parent's z-order so it is drawn over overlapping
    ''' siblings. It does not touch Visible, so a hidden control stays hidden after this call.
    ''' </summary>
    Friend Shared Sub BringControlToFront2(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).BringToFront()
    End Sub

    ''' <summary>
    ''' Same z-order change as BringControlToFront2. The order only matters among children of the
    ''' same parent, so raising a control cannot lift it above controls in a different container.
    ''' </summary>
    Friend Shared Sub BringControlToFront3(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).BringToFront()
    End Sub

    Friend Shared Sub BringControlToFront4(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).BringToFront()
    End Sub

    Friend Shared Sub BringControlToFront5(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).BringToFront()
    End Sub

    ''' <summary>
    ''' File.Exists returns False instead of throwing when the path is Nothing, empty, malformed or
    ''' not accessible to the process. A True result can go stale if the file is removed before it
    ''' is opened.
    ''' </summary>
    Friend Shared Function CheckFileExists(ByVal path As Object) As Boolean
        Return System.IO.File.Exists(CStr(path))
    End Function

    ''' <summary>
    ''' Empties the collection in place, for example a menu's MenuItems obtained through
    ''' GetMenuItems2. The menu shows no items until new ones are added through that same
    ''' collection.
    ''' </summary>
    Friend Shared Sub ClearMenuItems(ByVal items As Object)
        DirectCast(items, System.Windows.Forms.Menu.MenuItemCollection).Clear()
    End Sub

    Friend Shared Sub ClearMenuItemsTwo(ByVal items As Object)
        DirectCast(items, System.Windows.Forms.Menu.MenuItemCollection).Clear()
    End Sub

    ''' <summary>
    ''' Close raises the form's closing events first, and a handler there can cancel it. The form
    ''' may therefore still be open when this returns.
    ''' </summary>
    Friend Shared Sub CloseForm(ByVal form As Object)
        DirectCast(form, System.Windows.Forms.Form).Close()
    End Sub

    Friend Shared Sub CloseFormTwo(ByVal form As Object)
        DirectCast(form, System.Windows.Forms.Form).Close()
    End Sub

    ''' <summary>
    ''' Calls close on the Windows Media Player object. This ends playback and releases the open
    ''' media, whereas StopMedia only stops through the controls object.
    ''' </summary>
    Friend Shared Sub ClosePlayer2(ByVal player As Object)
        DirectCast(player, WMPLib.WindowsMediaPlayer).close()
    End Sub

    ''' <summary>
    ''' Forces a full collection. Objects with finalizers are only queued here, so callers that need
    ''' those resources released follow it with WaitForFinalizers.
    ''' </summary>
    Friend Shared Sub CollectGarbage2()
        System.GC.Collect()
    End Sub

    Friend Shared Sub CollectGarbage3()
        System.GC.Collect()
    End Sub

    Friend Shared Sub CollectGarbageTwo()
        System.GC.Collect()
    End Sub

    ''' <summary>
    ''' Returns the integer that DataOperations.ResetCardLevel gives for the card. The store must be
    ''' a DataOperations and the card a Domain.Card, or DirectCast throws InvalidCastException.
    ''' </summary>
    Friend Shared Function CompareRecordKeys(ByVal store As Object, ByVal card As Object, ByVal unused As Object) As Integer
        Return DirectCast(store, Interop.DataOperations).ResetCardLevel(DirectCast(card, Domain.Card))
    End Function

    ''' <summary>
    ''' Passes isNew ByRef straight through to UpdateCard, so any value UpdateCard writes to it
    ''' lands in the caller's variable. The card goes first and the previous card second; swapping
    ''' them swaps which one UpdateCard treats as old.
    ''' </summary>
    Friend Shared Function CompareRecordKeysRef(ByVal store As Object, ByVal card As Object, ByVal oldCard As Object, ByRef isNew As Boolean) As Integer
        Return DirectCast(store, Interop.DataOperations).UpdateCard(DirectCast(card, Domain.Card), DirectCast(oldCard, Domain.Card), isNew)
    End Function

    ''' <summary>
    ''' Returns a negative number, zero or a positive number as first sorts before, equal to or
    ''' after second under the current culture. For example, ("apple", "Apple", True) gives 0, but
    ''' with ignoreCase False the result is nonzero. String.Compare places Nothing before every
    ''' string, the empty one included.
    ''' </summary>
    Friend Shared Function CompareStringValues(ByVal first As Object, ByVal second As Object, ByVal ignoreCase As Boolean) As Integer
        Return String.Compare(CStr(first), CStr(second), ignoreCase)
    End Function

    ''' <summary>
    ''' CStr converts each argument before joining, and String.Concat treats a Nothing part as
    ''' empty, so ("a", Nothing, "b", "c") gives "abc". A number goes through VB conversion, so 12
    ''' becomes "12". An object with no conversion to String throws InvalidCastException.
    ''' </summary>
    Friend Shared Function ConcatFourObjects(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As String
        Return String.Concat(CStr(first), CStr(second), CStr(third), CStr(fourth))
    End Function

    ''' <summary>
    ''' Joins the parts the same way as ConcatFourObjects but is typed As Object, which is why
    ''' CopyChoicesToAnswer casts each result back with DirectCast. There it builds one entry: the
    ''' markup so far, the opening marker, the trimmed answer and the closing marker.
    ''' </summary>
    Friend Shared Function ConcatFourStrings(ByVal first As Object, ByVal second As Object, ByVal third As Object, ByVal fourth As Object) As Object
        Return String.Concat(CStr(first), CStr(second), CStr(third), CStr(fourth))
    End Function

    ''' <summary>
    ''' Uses the String.Concat(Object, Object) overload without CStr. Each argument goes through its
    ''' own ToString and a Nothing adds nothing, so ("Card ", 7) gives "Card 7".
    ''' </summary>
    Friend Shared Function ConcatText(ByVal first As Object, ByVal second As Object) As String
        Return String.Concat(first, second)
    End Function

    ''' <summary>
    ''' Three-part version of ConcatText. Nothing parts add nothing and other objects contribute
    ''' their ToString, so ("a", 1, Nothing) gives "a1".
    ''' </summary>
    Friend Shared Function ConcatThreeStrings(ByVal first As Object, ByVal second As Object, ByVal third As Object) As String
        Return String.Concat(first, second, third)
    End Function

    Friend Shared Function ConcatTwoObjects(ByVal first As Object, ByVal second As Object) As String
        Return String.Concat(first, second)
    End Function

    ''' <summary>
    ''' Same join as ConcatTwoObjects but returns Object. CopyChoicesToAnswer uses it to append the
    ''' separator after each entry and casts the result back to String.
    ''' </summary>
    Friend Shared Function ConcatTwoStrings(ByVal first As Object, ByVal second As Object) As Object
        Return String.Concat(first, second)
    End Function

    Friend Shared Function ConvertCharToString(ByVal value As Char) As String
        Return value.ToString()
    End Function

    ''' <summary>
    ''' ChrW accepts -32768 through 65535 and treats a negative value as that value plus 65536, so
    ''' -1 yields the same character as 65535. Values outside that range throw ArgumentException.
    ''' </summary>
    Friend Shared Function ConvertIntToChar(ByVal value As Integer) As Char
        Return Microsoft.VisualBasic.Strings.ChrW(value)
    End Function

    ''' <summary>
    ''' CChar keeps only the first character of the text, so "abc" gives "a"c. The rest of the
    ''' string is dropped without any error.
    ''' </summary>
    Friend Shared Function ConvertStringToChar(ByVal text As Object) As Char
        Return CChar(CStr(text))
    End Function

    ''' <summary>
    ''' CStr formats numbers and dates with the current culture, so 1.5 can come back as "1,5" on
    ''' some devices. Nothing stays Nothing, and DBNull.Value throws InvalidCastException.
    ''' </summary>
    Friend Shared Function ConvertToStringValue(ByVal value As Object) As String
        Return CStr(value)
    End Function

    ''' <summary>
    ''' The returned Graphics draws into the image's own pixels and holds a device resource. The
    ''' caller owns it and should dispose it when drawing is done, while the image stays alive.
    ''' </summary>
    Friend Shared Function CreateGraphicsFromImage(ByVal image As Object) As System.Drawing.Graphics
        Return System.Drawing.Graphics.FromImage(DirectCast(image, System.Drawing.Image))
    End Function

    ''' <summary>
    ''' Exceptions from File.Delete, such as for a file still held open or a path the process may
    ''' not write, pass to the caller unhandled.
    ''' </summary>
    Friend Shared Sub DeleteFile(ByVal path As Object)
        System.IO.File.Delete(CStr(path))
    End Sub

    ''' <summary>
    ''' Reads NewCardNoSoundText from the string resources on each call, so the text follows the
    ''' resource set picked for the current UI culture.
    ''' </summary>
    Friend Shared Function FetchAlternateItem() As String
        Return App.Resources.Strings2.NewCardNoSoundText
    End Function

    ''' <summary>
    ''' Returns the NewCardRemoveSoundCaption resource; FetchPrimaryItem returns the matching
    ''' NewCardRemoveSoundQuestion text. The message box helpers take text first and caption second,
    ''' so the two must be passed in that order.
    ''' </summary>
    Friend Shared Function FetchDefaultItem() As String
        Return App.Resources.Strings2.NewCardRemoveSoundCaption
    End Function

    ''' <summary>
    ''' Returns the NewCardSoundCaption resource, a caption string for a message title rather than
    ''' its body.
    ''' </summary>
    Friend Shared Function FetchDefaultItemTwo() As String
        Return App.Resources.Strings2.NewCardSoundCaption
    End Function

    Friend Shared Function FetchPrimaryItem() As String
        Return App.Resources.Strings2.NewCardRemoveSoundQuestion
    End Function

    ''' <summary>
    ''' Returns NewCardExistsCaption; FetchProvidedValueNine returns the NewCardExistsQuestion text
    ''' that goes with it in the same message.
    ''' </summary>
    Friend Shared Function FetchProvidedValueEight() As String
        Return App.Resources.Strings2.NewCardExistsCaption
    End Function

    ''' <summary>
    ''' Returns NewCardTextMissingText; FetchProvidedValueSix returns the NewCardTextMissingCaption
    ''' that titles it.
    ''' </summary>
    Friend Shared Function FetchProvidedValueFive() As String
        Return App.Resources.Strings2.NewCardTextMissingText
    End Function

    ''' <summary>
    ''' Returns NewCardAnswerMissingCaption; its message text comes from FetchProvidedValueThree.
    ''' </summary>
    Friend Shared Function FetchProvidedValueFour() As String
        Return App.Resources.Strings2.NewCardAnswerMissingCaption
    End Function

    Friend Shared Function FetchProvidedValueNine() As String
        Return App.Resources.Strings2.NewCardExistsQuestion
    End Function

    ''' <summary>
    ''' Returns NewCardQuestionMissingText; its caption comes from FetchProvidedValueTwo.
    ''' </summary>
    Friend Shared Function FetchProvidedValueOne() As String
        Return App.Resources.Strings2.NewCardQuestionMissingText
    End Function

    ''' <summary>
    ''' Returns CardEditDuplicateText. Like the other FetchProvidedValue accessors, the number word
    ''' in the name does not follow the order of any resource list.
    ''' </summary>
    Friend Shared Function FetchProvidedValueSeven() As String
        Return App.Resources.Strings2.CardEditDuplicateText
    End Function

    Friend Shared Function FetchProvidedValueSix() As String
        Return App.Resources.Strings2.NewCardTextMissingCaption
    End Function

    ''' <summary>
    ''' Returns CardEditSaveFailedText, read fresh from the resources on each call.
    ''' </summary>
    Friend Shared Function FetchProvidedValueTen() As String
        Return App.Resources.Strings2.CardEditSaveFailedText
    End Function

    Friend Shared Function FetchProvidedValueThree() As String
        Return App.Resources.Strings2.NewCardAnswerMissingText
    End Function

    Friend Shared Function FetchProvidedValueTwo() As String
        Return App.Resources.Strings2.NewCardQuestionMissingCaption
    End Function

    ''' <summary>
    ''' Same File.Exists check as CheckFileExists. A Nothing or empty path gives False rather than
    ''' an exception.
    ''' </summary>
    Friend Shared Function FileExists(ByVal path As Object) As Boolean
        Return System.IO.File.Exists(CStr(path))
    End Function

    Friend Shared Function FileExists2(ByVal path As Object) As Boolean
        Return System.IO.File.Exists(CStr(path))
    End Function

    ''' <summary>
    ''' Hands the path and overwrite flag to DataOperations.StoreMediaFile and returns the string it
    ''' gives back. FindRecordsAlt makes the identical call.
    ''' </summary>
    Friend Shared Function FindRecords(ByVal store As Object, ByVal path As Object, ByVal overwrite As Boolean) As String
        Return DirectCast(store, Interop.DataOperations).StoreMediaFile(CStr(path), overwrite)
    End Function

    Friend Shared Function FindRecordsAlt(ByVal store As Object, ByVal path As Object, ByVal overwrite As Boolean) As String
        Return DirectCast(store, Interop.DataOperations).StoreMediaFile(CStr(path), overwrite)
    End Function

    ''' <summary>
    ''' Focus returns False when the control cannot take focus, for example while it or a parent is
    ''' hidden or disabled. Callers that ignore the result, as ToggleChoicePanel does with
    ''' FocusControl4, carry on with focus left where it was.
    ''' </summary>
    Friend Shared Function FocusControl(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focus()
    End Function

    Friend Shared Function FocusControl2(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focus()
    End Function

    Friend Shared Function FocusControl3(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focus()
    End Function

    Friend Shared Function FocusControl4(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focus()
    End Function

    Friend Shared Function FocusControlAgain(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focus()
    End Function

    Friend Shared Function FocusTarget(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focus()
    End Function

    ''' <summary>
    ''' Replaces {0} in the format with value, so ("{0} cards", 12) gives "12 cards". Only one
    ''' argument is supplied, so a placeholder of {1} or higher, or an unbalanced brace, throws
    ''' FormatException.
    ''' </summary>
    Friend Shared Function FormatString(ByVal format As Object, ByVal value As Object) As String
        Return String.Format(CStr(format), value)
    End Function

    ''' <summary>
    ''' Relays an event to the form's CancelAndClose with its original sender. The e argument must
    ''' be an EventArgs or a derived type, otherwise DirectCast throws.
    ''' </summary>
    Friend Shared Sub ForwardSenderEvent(ByVal form As Object, ByVal sender As Object, ByVal e As Object)
        DirectCast(form, MainForm).CancelAndClose(sender, DirectCast(e, System.EventArgs))
    End Sub

    ''' <summary>
    ''' Relays the same way as ForwardSenderEvent but to SaveAndClose; the two differ only in the
    ''' target method.
    ''' </summary>
    Friend Shared Sub ForwardSenderEventTwo(ByVal form As Object, ByVal sender As Object, ByVal e As Object)
        DirectCast(form, MainForm).SaveAndClose(sender, DirectCast(e, System.EventArgs))
    End Sub

    ''' <summary>
    ''' Returns the tick box for answer 1. The numbered accessors map to chkAnswerN or txtAnswerN by
    ''' the digit in their name and hand back the form's one control each time, so a change made
    ''' through one accessor is seen through all the others.
    ''' </summary>
    Friend Shared Function GetAnswer1CheckBox2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer1
    End Function

    ''' <summary>
    ''' UpdateControls reads this to give answer 1's tick box the panel colour and to drop it from
    ''' the Tab sequence.
    ''' </summary>
    Friend Shared Function GetAnswer1CheckBoxB(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer1
    End Function

    Friend Shared Function GetAnswer1Text(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer1
    End Function

    Friend Shared Function GetAnswer1TextBox2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer1
    End Function

    Friend Shared Function GetAnswer1TextBox3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer1
    End Function

    ''' <summary>
    ''' ToggleChoicePanel focuses this box when panMC is shown and puts its caret at position 0.
    ''' </summary>
    Friend Shared Function GetAnswer1TextBoxB(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer1
    End Function

    ''' <summary>
    ''' UpdateControls gives this box the panel colour, txtAnswer's font and tab index 1.
    ''' </summary>
    Friend Shared Function GetAnswer1TextBoxC(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer1
    End Function

    ''' <summary>
    ''' UpdateControls uses the CheckBox2 accessors for answers 2 to 8 to colour their tick boxes
    ''' and clear their TabStop.
    ''' </summary>
    Friend Shared Function GetAnswer2CheckBox2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer2
    End Function

    Friend Shared Function GetAnswer2Text(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer2
    End Function

    Friend Shared Function GetAnswer2TextBox2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer2
    End Function

    Friend Shared Function GetAnswer2TextBox3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer2
    End Function

    ''' <summary>
    ''' The TextBoxB accessors for answers 1 to 8 feed ToggleChoicePanel's test for whether any
    ''' answer has been typed.
    ''' </summary>
    Friend Shared Function GetAnswer2TextBoxB(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer2
    End Function

    Friend Shared Function GetAnswer3CheckBox2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer3
    End Function

    Friend Shared Function GetAnswer3Text(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer3
    End Function

    Friend Shared Function GetAnswer3TextBox2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer3
    End Function

    Friend Shared Function GetAnswer3TextBox3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer3
    End Function

    Friend Shared Function GetAnswer3TextBoxB(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer3
    End Function

    Friend Shared Function GetAnswer4CheckBox2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer4
    End Function

    Friend Shared Function GetAnswer4Text(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer4
    End Function

    Friend Shared Function GetAnswer4TextBox2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer4
    End Function

    Friend Shared Function GetAnswer4TextBox3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer4
    End Function

    Friend Shared Function GetAnswer4TextBoxB(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer4
    End Function

    Friend Shared Function GetAnswer5CheckBox2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer5
    End Function

    Friend Shared Function GetAnswer5Text(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer5
    End Function

    Friend Shared Function GetAnswer5TextBox2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer5
    End Function

    Friend Shared Function GetAnswer5TextBox3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer5
    End Function

    Friend Shared Function GetAnswer5TextBoxB(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer5
    End Function

    Friend Shared Function GetAnswer6CheckBox2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer6
    End Function

    Friend Shared Function GetAnswer6Text(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer6
    End Function

    Friend Shared Function GetAnswer6TextBox2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer6
    End Function

    Friend Shared Function GetAnswer6TextBox3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer6
    End Function

    Friend Shared Function GetAnswer6TextBoxB(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer6
    End Function

    Friend Shared Function GetAnswer7CheckBox2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer7
    End Function

    Friend Shared Function GetAnswer7Text(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer7
    End Function

    Friend Shared Function GetAnswer7TextBox2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer7
    End Function

    Friend Shared Function GetAnswer7TextBox3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer7
    End Function

    Friend Shared Function GetAnswer7TextBoxB(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer7
    End Function

    Friend Shared Function GetAnswer8CheckBox2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer8
    End Function

    Friend Shared Function GetAnswer8Text(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer8
    End Function

    Friend Shared Function GetAnswer8TextBox2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer8
    End Function

    Friend Shared Function GetAnswer8TextBox3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer8
    End Function

    Friend Shared Function GetAnswer8TextBoxB(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer8
    End Function

    ''' <summary>
    ''' Returns txtAnswer, the single free-text answer box, as opposed to the numbered boxes
    ''' txtAnswer1 to txtAnswer8.
    ''' </summary>
    Friend Shared Function GetAnswerBox(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer
    End Function

    ''' <summary>
    ''' ResetFields unticks the boxes through the Ref1 tick box accessors, all of them before it
    ''' clears any answer text.
    ''' </summary>
    Friend Shared Function GetAnswerCheck1Ref1(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer1
    End Function

    ''' <summary>
    ''' CopyChoicesToAnswer reads Checked through the Ref2 tick box accessors to choose the ticked
    ''' or unticked marker pair for each answer.
    ''' </summary>
    Friend Shared Function GetAnswerCheck1Ref2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer1
    End Function

    Friend Shared Function GetAnswerCheck1Ref3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer1
    End Function

    Friend Shared Function GetAnswerCheck1Ref4(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer1
    End Function

    Friend Shared Function GetAnswerCheck1Ref5(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer1
    End Function

    Friend Shared Function GetAnswerCheck2Ref1(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer2
    End Function

    Friend Shared Function GetAnswerCheck2Ref2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer2
    End Function

    Friend Shared Function GetAnswerCheck2Ref3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer2
    End Function

    Friend Shared Function GetAnswerCheck2Ref4(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer2
    End Function

    Friend Shared Function GetAnswerCheck3Ref1(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer3
    End Function

    Friend Shared Function GetAnswerCheck3Ref2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer3
    End Function

    Friend Shared Function GetAnswerCheck3Ref3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer3
    End Function

    Friend Shared Function GetAnswerCheck3Ref4(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer3
    End Function

    Friend Shared Function GetAnswerCheck4Ref1(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer4
    End Function

    Friend Shared Function GetAnswerCheck4Ref2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer4
    End Function

    Friend Shared Function GetAnswerCheck4Ref3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer4
    End Function

    Friend Shared Function GetAnswerCheck4Ref4(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer4
    End Function

    Friend Shared Function GetAnswerCheck5Ref1(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer5
    End Function

    Friend Shared Function GetAnswerCheck5Ref2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer5
    End Function

    Friend Shared Function GetAnswerCheck5Ref3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer5
    End Function

    Friend Shared Function GetAnswerCheck5Ref4(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer5
    End Function

    Friend Shared Function GetAnswerCheck6Ref1(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer6
    End Function

    Friend Shared Function GetAnswerCheck6Ref2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer6
    End Function

    Friend Shared Function GetAnswerCheck6Ref3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer6
    End Function

    Friend Shared Function GetAnswerCheck6Ref4(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer6
    End Function

    Friend Shared Function GetAnswerCheck7Ref1(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer7
    End Function

    Friend Shared Function GetAnswerCheck7Ref2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer7
    End Function

    Friend Shared Function GetAnswerCheck7Ref3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer7
    End Function

    Friend Shared Function GetAnswerCheck7Ref4(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer7
    End Function

    Friend Shared Function GetAnswerCheck8Ref1(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer8
    End Function

    Friend Shared Function GetAnswerCheck8Ref2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer8
    End Function

    Friend Shared Function GetAnswerCheck8Ref3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer8
    End Function

    Friend Shared Function GetAnswerCheck8Ref4(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).chkAnswer8
    End Function

    Friend Shared Function GetAnswerField(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer
    End Function

    Friend Shared Function GetAnswerField4(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer
    End Function

    ''' <summary>
    ''' Returns ImageList1, the same component as GetImageListComponent. Pass it to GetImages or
    ''' GetImageListEntries to reach the indexed images.
    ''' </summary>
    Friend Shared Function GetAnswerImages(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).ImageList1
    End Function

    ''' <summary>
    ''' SetChoicePanelVisible gives this box tab index 1 whenever panMC reads back as not visible.
    ''' </summary>
    Friend Shared Function GetAnswerInput(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer
    End Function

    ''' <summary>
    ''' ResetFields empties txtAnswer through this accessor first, before it touches the tick boxes
    ''' and choice texts.
    ''' </summary>
    Friend Shared Function GetAnswerInputRef1(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer
    End Function

    ''' <summary>
    ''' CopyChoicesToAnswer writes its built markup here, and only when that markup is non-empty.
    ''' </summary>
    Friend Shared Function GetAnswerInputRef2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer
    End Function

    Friend Shared Function GetAnswerSource(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer
    End Function

    Friend Shared Function GetAnswerText(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer
    End Function

    ''' <summary>
    ''' ResetFields clears answer 1's text through this accessor and answers 2 to 8 through the Ref2
    ''' accessors.
    ''' </summary>
    Friend Shared Function GetAnswerText1Ref1(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer1
    End Function

    ''' <summary>
    ''' CopyChoicesToAnswer reads answer 1 here but answers 2 to 8 through the Ref3 accessors; all
    ''' of them reach the same txtAnswerN boxes.
    ''' </summary>
    Friend Shared Function GetAnswerText1Ref2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer1
    End Function

    Friend Shared Function GetAnswerText1Ref3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer1
    End Function

    Friend Shared Function GetAnswerText1Ref4(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer1
    End Function

    Friend Shared Function GetAnswerText1Ref5(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer1
    End Function

    Friend Shared Function GetAnswerText1Value(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer1
    End Function

    ''' <summary>
    ''' Returns txtAnswer, the single answer box, not txtAnswer2. Only the accessors with Ref or
    ''' Value after the digit reach the numbered choice box.
    ''' </summary>
    Friend Shared Function GetAnswerText2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer
    End Function

    ''' <summary>
    ''' UpdateControls styles answers 2 to 8 through the Ref1 text accessors, giving them the panel
    ''' colour, txtAnswer's font and tab indices 2 to 8.
    ''' </summary>
    Friend Shared Function GetAnswerText2Ref1(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer2
    End Function

    Friend Shared Function GetAnswerText2Ref2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer2
    End Function

    Friend Shared Function GetAnswerText2Ref3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer2
    End Function

    Friend Shared Function GetAnswerText2Ref4(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer2
    End Function

    Friend Shared Function GetAnswerText2Ref5(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer2
    End Function

    Friend Shared Function GetAnswerText2Ref6(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer2
    End Function

    Friend Shared Function GetAnswerText2Value(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer2
    End Function

    Friend Shared Function GetAnswerText3Ref1(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer3
    End Function

    Friend Shared Function GetAnswerText3Ref2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer3
    End Function

    Friend Shared Function GetAnswerText3Ref3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer3
    End Function

    Friend Shared Function GetAnswerText3Ref4(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer3
    End Function

    Friend Shared Function GetAnswerText3Ref5(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer3
    End Function

    Friend Shared Function GetAnswerText3Ref6(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer3
    End Function

    Friend Shared Function GetAnswerText3Value(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer3
    End Function

    Friend Shared Function GetAnswerText4Ref1(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer4
    End Function

    Friend Shared Function GetAnswerText4Ref2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer4
    End Function

    Friend Shared Function GetAnswerText4Ref3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer4
    End Function

    Friend Shared Function GetAnswerText4Ref4(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer4
    End Function

    Friend Shared Function GetAnswerText4Ref5(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer4
    End Function

    Friend Shared Function GetAnswerText4Ref6(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer4
    End Function

    Friend Shared Function GetAnswerText4Value(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer4
    End Function

    Friend Shared Function GetAnswerText5Ref1(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer5
    End Function

    Friend Shared Function GetAnswerText5Ref2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer5
    End Function

    Friend Shared Function GetAnswerText5Ref3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer5
    End Function

    Friend Shared Function GetAnswerText5Ref4(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer5
    End Function

    Friend Shared Function GetAnswerText5Ref5(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer5
    End Function

    Friend Shared Function GetAnswerText5Ref6(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer5
    End Function

    Friend Shared Function GetAnswerText5Value(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer5
    End Function

    Friend Shared Function GetAnswerText6Ref1(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer6
    End Function

    Friend Shared Function GetAnswerText6Ref2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer6
    End Function

    Friend Shared Function GetAnswerText6Ref3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer6
    End Function

    Friend Shared Function GetAnswerText6Ref4(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer6
    End Function

    Friend Shared Function GetAnswerText6Ref5(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer6
    End Function

    Friend Shared Function GetAnswerText6Ref6(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer6
    End Function

    Friend Shared Function GetAnswerText6Value(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer6
    End Function

    Friend Shared Function GetAnswerText7Ref1(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer7
    End Function

    Friend Shared Function GetAnswerText7Ref2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer7
    End Function

    Friend Shared Function GetAnswerText7Ref3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer7
    End Function

    Friend Shared Function GetAnswerText7Ref4(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer7
    End Function

    Friend Shared Function GetAnswerText7Ref5(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer7
    End Function

    Friend Shared Function GetAnswerText7Ref6(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer7
    End Function

    Friend Shared Function GetAnswerText7Value(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer7
    End Function

    Friend Shared Function GetAnswerText8Ref1(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer8
    End Function

    Friend Shared Function GetAnswerText8Ref2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer8
    End Function

    Friend Shared Function GetAnswerText8Ref3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer8
    End Function

    Friend Shared Function GetAnswerText8Ref4(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer8
    End Function

    Friend Shared Function GetAnswerText8Ref5(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer8
    End Function

    Friend Shared Function GetAnswerText8Ref6(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer8
    End Function

    Friend Shared Function GetAnswerText8Value(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer8
    End Function

    Friend Shared Function GetAnswerTextBox3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer
    End Function

    Friend Shared Function GetAnswerTextBox4(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer
    End Function

    Friend Shared Function GetAnswerTextBoxB(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer
    End Function

    Friend Shared Function GetAnswerTextBoxC(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer
    End Function

    Friend Shared Function GetAnswerTextBoxThree(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer
    End Function

    Friend Shared Function GetAnswerTextBoxTwo(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer
    End Function

    Friend Shared Function GetAnswerTextField(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer
    End Function

    Friend Shared Function GetAnswerTextThree(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer
    End Function

    Friend Shared Function GetAnswerTextTwo(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtAnswer
    End Function

    ''' <summary>
    ''' Returns the miCancel menu item. Its state and caption are changed with SetMenuItemEnabled
    ''' and SetMenuItemText.
    ''' </summary>
    Friend Shared Function GetCancelMenuItem2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).miCancel
    End Function

    ''' <summary>
    ''' Returns the form's _parentForm field, as do GetCurrentAnswer and GetCurrentAnswerTwo. What
    ''' comes back is that field as it stands, whatever the accessor is named.
    ''' </summary>
    Friend Shared Function GetCardPreview(ByVal form As Object) As Object
        Return DirectCast(form, MainForm)._parentForm
    End Function

    ''' <summary>
    ''' Returns DataOperations.GetCurrentSubjectName for the store, a name string rather than an
    ''' item.
    ''' </summary>
    Friend Shared Function GetCardSetItem(ByVal store As Object) As String
        Return DirectCast(store, Interop.DataOperations).GetCurrentSubjectName()
    End Function

    ''' <summary>
    ''' Returns the answer font size that the store reports; GetCardSetTotal returns the question
    ''' font size instead.
    ''' </summary>
    Friend Shared Function GetCardSetSize(ByVal store As Object) As Integer
        Return DirectCast(store, Interop.DataOperations).GetAnswerFontSize()
    End Function

    Friend Shared Function GetCardSetTotal(ByVal store As Object) As Integer
        Return DirectCast(store, Interop.DataOperations).GetQuestionFontSize()
    End Function

    ''' <summary>
    ''' CopyChoicesToAnswer uses this to choose each entry's marker pair and to set its hasChecked
    ''' flag.
    ''' </summary>
    Friend Shared Function GetCheckBoxChecked(ByVal checkBox As Object) As Boolean
        Return DirectCast(checkBox, System.Windows.Forms.CheckBox).Checked
    End Function

    ''' <summary>
    ''' Returns panMC, the same control that the MediaPanel and MultipleChoicePanel accessors
    ''' return, so a visibility or colour change made through one is seen by all.
    ''' </summary>
    Friend Shared Function GetChoicePanel(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).panMC
    End Function

    Friend Shared Function GetChoicePanelTwo(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).panMC
    End Function

    Friend Shared Function GetControlBackColor(ByVal control As Object) As System.Drawing.Color
        Return DirectCast(control, System.Windows.Forms.Control).BackColor
    End Function

    ''' <summary>
    ''' UpdateControls reads txtAnswer's colour through this and copies it to panMC, then reads
    ''' panMC's colour to pass on to every choice control.
    ''' </summary>
    Friend Shared Function GetControlBackColor2(ByVal control As Object) As System.Drawing.Color
        Return DirectCast(control, System.Windows.Forms.Control).BackColor
    End Function

    ''' <summary>
    ''' Bottom is Top plus Height in the parent's client coordinates, so Top 20 and Height 30 give
    ''' 50.
    ''' </summary>
    Friend Shared Function GetControlBottom(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Bottom
    End Function

    Friend Shared Function GetControlFont(ByVal control As Object) As System.Drawing.Font
        Return DirectCast(control, System.Windows.Forms.Control).Font
    End Function

    Friend Shared Function GetControlHeight(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Height
    End Function

    Friend Shared Function GetControlHeight2(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Height
    End Function

    Friend Shared Function GetControlHeight3(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Height
    End Function

    ' The layout reads the form's size as on the device, where a form has no frame: its client area.
    Friend Shared Function GetControlHeight4(ByVal control As Object) As Integer
        Return If(TypeOf control Is System.Windows.Forms.Form, DirectCast(control, System.Windows.Forms.Form).ClientSize.Height, DirectCast(control, System.Windows.Forms.Control).Height)
    End Function

    Friend Shared Function GetControlHeight5(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Height
    End Function

    Friend Shared Function GetControlHeightRef(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Height
    End Function

    Friend Shared Function GetControlLeft(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Left
    End Function

    ''' <summary>
    ''' Location is a Point structure, so this returns a copy. Changing its X or Y does not move the
    ''' control; the changed value must be passed to SetControlLocation.
    ''' </summary>
    Friend Shared Function GetControlLocation(ByVal control As Object) As System.Drawing.Point
        Return DirectCast(control, System.Windows.Forms.Control).Location
    End Function

    Friend Shared Function GetControlLocation2(ByVal control As Object) As System.Drawing.Point
        Return DirectCast(control, System.Windows.Forms.Control).Location
    End Function

    ''' <summary>
    ''' Size is a structure returned by value. Editing the returned Width or Height leaves the
    ''' control unchanged until it is set back with SetControlSize.
    ''' </summary>
    Friend Shared Function GetControlSize(ByVal control As Object) As System.Drawing.Size
        Return DirectCast(control, System.Windows.Forms.Control).Size
    End Function

    Friend Shared Function GetControlSize2(ByVal control As Object) As System.Drawing.Size
        Return DirectCast(control, System.Windows.Forms.Control).Size
    End Function

    ''' <summary>
    ''' Tag holds whatever object was last stored with SetControlTag, or Nothing if none was.
    ''' Callers must cast it back to the type they stored.
    ''' </summary>
    Friend Shared Function GetControlTag(ByVal control As Object) As Object
        Return DirectCast(control, System.Windows.Forms.Control).Tag
    End Function

    Friend Shared Function GetControlTagAgain(ByVal control As Object) As Object
        Return DirectCast(control, System.Windows.Forms.Control).Tag
    End Function

    Friend Shared Function GetControlTagB(ByVal control As Object) As Object
        Return DirectCast(control, System.Windows.Forms.Control).Tag
    End Function

    ''' <summary>
    ''' For a TextBox, Text is the typed content; for a Form it is the title.
    ''' </summary>
    Friend Shared Function GetControlText(ByVal control As Object) As String
        Return DirectCast(control, System.Windows.Forms.Control).Text
    End Function

    Friend Shared Function GetControlText2(ByVal control As Object) As String
        Return DirectCast(control, System.Windows.Forms.Control).Text
    End Function

    Friend Shared Function GetControlText3(ByVal control As Object) As String
        Return DirectCast(control, System.Windows.Forms.Control).Text
    End Function

    ''' <summary>
    ''' CopyChoicesToAnswer reads each answer through this and trims it twice: once to test its
    ''' length and again to build the entry, so the box's text is read anew each time.
    ''' </summary>
    Friend Shared Function GetControlText4(ByVal control As Object) As String
        Return DirectCast(control, System.Windows.Forms.Control).Text
    End Function

    Friend Shared Function GetControlTop(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Top
    End Function

    Friend Shared Function GetControlTop2(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Top
    End Function

    Friend Shared Function GetControlTop3(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Top
    End Function

    Friend Shared Function GetControlTopRef(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Top
    End Function

    ''' <summary>
    ''' Returns the control's Text property, whatever its name suggests.
    ''' </summary>
    Friend Shared Function GetControlValue(ByVal control As Object) As String
        Return DirectCast(control, System.Windows.Forms.Control).Text
    End Function

    Friend Shared Function GetControlVisible2(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    Friend Shared Function GetControlVisibleB(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    ''' <summary>
    ''' ToggleChoicePanel reads panMC's Visible through this twice: once to compute the flipped
    ''' value it passes on, and once afterwards to choose where focus goes. The two reads differ
    ''' when the flip took effect.
    ''' </summary>
    Friend Shared Function GetControlVisibleC(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    Friend Shared Function GetControlWidth(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Width
    End Function

    Friend Shared Function GetControlWidth2(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Width
    End Function

    ''' <summary>
    ''' As with GetControlHeight4, a Form yields its ClientSize width and any other control its full
    ''' Width, so a form with a border reports less than its outer width.
    ''' </summary>
    Friend Shared Function GetControlWidth3(ByVal control As Object) As Integer
        Return If(TypeOf control Is System.Windows.Forms.Form, DirectCast(control, System.Windows.Forms.Form).ClientSize.Width, DirectCast(control, System.Windows.Forms.Control).Width)
    End Function

    Friend Shared Function GetCurrentAnswer(ByVal form As Object) As Object
        Return DirectCast(form, MainForm)._parentForm
    End Function

    Friend Shared Function GetCurrentAnswerTwo(ByVal form As Object) As Object
        Return DirectCast(form, MainForm)._parentForm
    End Function

    ''' <summary>
    ''' Date.Now is local time, so the difference between two readings can include a clock or
    ''' daylight-saving change as well as the time elapsed.
    ''' </summary>
    Friend Shared Function GetCurrentDateTime() As Date
        Return Date.Now
    End Function

    Friend Shared Function GetDarkOrangeColor() As System.Drawing.Color
        Return System.Drawing.Color.DarkOrange
    End Function

    ''' <summary>
    ''' Pass this to SetCurrentCursor after a busy phase to bring back the normal pointer.
    ''' </summary>
    Friend Shared Function GetDefaultCursor() As System.Windows.Forms.Cursor
        Return System.Windows.Forms.Cursors.Default
    End Function

    ''' <summary>
    ''' Returns lblAnswer; GetDescQuestionLabel returns lblQuestion.
    ''' </summary>
    Friend Shared Function GetDescAnswerLabel(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).lblAnswer
    End Function

    Friend Shared Function GetDescQuestionLabel(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).lblQuestion
    End Function

    ''' <summary>
    ''' The object must be an Exception. Message is the text alone, without the exception type or
    ''' stack trace.
    ''' </summary>
    Friend Shared Function GetExceptionMessage(ByVal ex As Object) As String
        Return DirectCast(ex, System.Exception).Message
    End Function

    ''' <summary>
    ''' Returns CardEditReadOnlyText; GetFeatureSecondary returns the CardEditReadOnlyCaption that
    ''' goes with it as the title of the same message.
    ''' </summary>
    Friend Shared Function GetFeaturePrimary() As String
        Return App.Resources.Strings2.CardEditReadOnlyText
    End Function

    Friend Shared Function GetFeatureSecondary() As String
        Return App.Resources.Strings2.CardEditReadOnlyCaption
    End Function

    ''' <summary>
    ''' Keeps the part after the last directory separator, so "\Storage\a.wav" gives "a.wav". A path
    ''' ending in a separator gives an empty string.
    ''' </summary>
    Friend Shared Function GetFileNameOnly(ByVal path As Object) As String
        Return System.IO.Path.GetFileName(CStr(path))
    End Function

    Friend Shared Function GetFont(ByVal control As Object) As System.Drawing.Font
        Return DirectCast(control, System.Windows.Forms.Control).Font
    End Function

    ''' <summary>
    ''' Style is a flags value, so Bold and Italic together read as both bits set. Test a single
    ''' style with And rather than with equality.
    ''' </summary>
    Friend Shared Function GetFontStyle(ByVal font As Object) As System.Drawing.FontStyle
        Return DirectCast(font, System.Drawing.Font).Style
    End Function

    ''' <summary>
    ''' Returns the designer's MainMenu1 component, which the SetFormMenu helpers can attach to the
    ''' form again after its Menu has been cleared or swapped.
    ''' </summary>
    Friend Shared Function GetFormMainMenu(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).MainMenu1
    End Function

    ''' <summary>
    ''' Indexes the image list's collection. An index outside 0 to Count-1 throws.
    ''' </summary>
    Friend Shared Function GetImageAt(ByVal images As Object, ByVal index As Integer) As System.Drawing.Image
        Return DirectCast(images, System.Windows.Forms.ImageList.ImageCollection)(index)
    End Function

    Friend Shared Function GetImageAt2(ByVal images As Object, ByVal index As Integer) As System.Drawing.Image
        Return DirectCast(images, System.Windows.Forms.ImageList.ImageCollection)(index)
    End Function

    ''' <summary>
    ''' Gives the height in pixels of the image itself. This can differ from the PictureBox that
    ''' shows it, depending on that box's SizeMode.
    ''' </summary>
    Friend Shared Function GetImageHeight2(ByVal image As Object) As Integer
        Return DirectCast(image, System.Drawing.Image).Height
    End Function

    Friend Shared Function GetImageListComponent(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).ImageList1
    End Function

    Friend Shared Function GetImageListEntries(ByVal imageList As Object) As System.Windows.Forms.ImageList.ImageCollection
        Return DirectCast(imageList, System.Windows.Forms.ImageList).Images
    End Function

    Friend Shared Function GetImageWidth2(ByVal image As Object) As Integer
        Return DirectCast(image, System.Drawing.Image).Width
    End Function

    Friend Shared Function GetImages(ByVal imageList As Object) As System.Windows.Forms.ImageList.ImageCollection
        Return DirectCast(imageList, System.Windows.Forms.ImageList).Images
    End Function

    ''' <summary>
    ''' Returns picInput. The GetQuestionPicture and GetPictureInputQ accessors return the separate
    ''' picInputQ box.
    ''' </summary>
    Friend Shared Function GetInputImageBox(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).picInput
    End Function

    ''' <summary>
    ''' Returns the InputPanel1 field as it stands. SetInputPanelTwo and SetInputPanelThree can
    ''' replace it, after which every GetInputPanel accessor returns the new panel.
    ''' </summary>
    Friend Shared Function GetInputPanel(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).InputPanel1
    End Function

    ''' <summary>
    ''' Returns the soft input panel's rectangle in screen coordinates.
    ''' </summary>
    Friend Shared Function GetInputPanelBounds(ByVal panel As Object) As System.Drawing.Rectangle
        Return DirectCast(panel, Microsoft.WindowsCE.Forms.InputPanel).Bounds
    End Function

    Friend Shared Function GetInputPanelThree(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).InputPanel1
    End Function

    Friend Shared Function GetInputPanelTwo(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).InputPanel1
    End Function

    Friend Shared Function GetInputPicture2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).picInput
    End Function

    Friend Shared Function GetInputPicture3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).picInput
    End Function

    Friend Shared Function GetInputPicture4(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).picInput
    End Function

    Friend Shared Function GetInputPictureAgain(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).picInput
    End Function

    Friend Shared Function GetInputPictureField(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).picInput
    End Function

    Friend Shared Function GetInputPictureSource(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).picInput
    End Function

    Friend Shared Function GetInputPictureThree(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).picInput
    End Function

    Friend Shared Function GetInsertPictureButton(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).cmdInsertPicture
    End Function

    Friend Shared Function GetInsertPictureButton2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).cmdInsertPicture
    End Function

    Friend Shared Function GetInsertSoundButton(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).cmdInsertSound
    End Function

    Friend Shared Function GetInsertSoundButton2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).cmdInsertSound
    End Function

    ''' <summary>
    ''' The Keys value is cast numerically to HardwareKeys. An enum cast never validates, so a key
    ''' with no matching HardwareKeys member still comes back as its raw number.
    ''' </summary>
    Friend Shared Function GetKeyCode(ByVal e As Object) As Microsoft.WindowsCE.Forms.HardwareKeys
        Return CType(DirectCast(e, System.Windows.Forms.KeyEventArgs).KeyCode, Microsoft.WindowsCE.Forms.HardwareKeys)
    End Function

    Friend Shared Function GetLevelLabelA(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).lblLevel
    End Function

    Friend Shared Function GetLevelLabelB(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).lblLevel
    End Function

    Friend Shared Function GetMainMenu2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).MainMenu1
    End Function

    Friend Shared Function GetMainMenuFive(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).MainMenu1
    End Function

    Friend Shared Function GetMainMenuFour(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).MainMenu1
    End Function

    Friend Shared Function GetMainMenuThree(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).MainMenu1
    End Function

    Friend Shared Function GetMainMenuTwo(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).MainMenu1
    End Function

    ''' <summary>
    ''' Returns the cmdMC_Template button.
    ''' </summary>
    Friend Shared Function GetMcTemplateButton(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).cmdMC_Template
    End Function

    ''' <summary>
    ''' Returns panMC, the multiple-choice panel, and so the same control as GetMultipleChoicePanel3
    ''' and GetChoicePanel.
    ''' </summary>
    Friend Shared Function GetMediaPanel(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).panMC
    End Function

    Friend Shared Function GetMediaPanelB(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).panMC
    End Function

    Friend Shared Function GetMediaPanelC(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).panMC
    End Function

    Friend Shared Function GetMenuBar2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).MainMenu1
    End Function

    Friend Shared Function GetMenuBarAgain(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).MainMenu1
    End Function

    Friend Shared Function GetMenuBarSource(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).MainMenu1
    End Function

    Friend Shared Function GetMenuBarThree(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).MainMenu1
    End Function

    Friend Shared Function GetMenuBarTwo(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).MainMenu1
    End Function

    ''' <summary>
    ''' Returns the menu's live collection, not a copy, so items added or cleared through it change
    ''' the menu at once.
    ''' </summary>
    Friend Shared Function GetMenuItems2(ByVal menu As Object) As System.Windows.Forms.Menu.MenuItemCollection
        Return DirectCast(menu, System.Windows.Forms.Menu).MenuItems
    End Function

    Friend Shared Function GetMenuItemsTwo(ByVal menu As Object) As System.Windows.Forms.Menu.MenuItemCollection
        Return DirectCast(menu, System.Windows.Forms.Menu).MenuItems
    End Function

    ''' <summary>
    ''' Returns ProductConfig.GetMajorVersion, as GetMetricC does; GetMetricB and GetMetricD both
    ''' return the minor version.
    ''' </summary>
    Friend Shared Function GetMetricA() As Integer
        Return Licensing.ProductConfig.GetMajorVersion()
    End Function

    Friend Shared Function GetMetricB() As Integer
        Return Licensing.ProductConfig.GetMinorVersion()
    End Function

    Friend Shared Function GetMetricC() As Integer
        Return Licensing.ProductConfig.GetMajorVersion()
    End Function

    Friend Shared Function GetMetricD() As Integer
        Return Licensing.ProductConfig.GetMinorVersion()
    End Function

    Friend Shared Function GetMultipleChoicePanel2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).panMC
    End Function

    Friend Shared Function GetMultipleChoicePanel3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).panMC
    End Function

    Friend Shared Function GetMultipleChoicePanelRef(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).panMC
    End Function

    Friend Shared Function GetMultipleChoicePanelThree(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).panMC
    End Function

    Friend Shared Function GetMultipleChoicePanelTwo(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).panMC
    End Function

    ''' <summary>
    ''' Returns lblNumOfCards, as do GetSubjectHeaderLabel and GetSubjectLabel, so text set through
    ''' any of them lands on the same label.
    ''' </summary>
    Friend Shared Function GetNumOfCardsLabel(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).lblNumOfCards
    End Function

    ''' <summary>
    ''' Image is Nothing while no picture is set. Callers that measure it with GetImageWidth2 or
    ''' GetImageHeight2 must test for that first.
    ''' </summary>
    Friend Shared Function GetPictureBoxImageTwo(ByVal picture As Object) As System.Drawing.Image
        Return DirectCast(picture, System.Windows.Forms.PictureBox).Image
    End Function

    Friend Shared Function GetPictureImage(ByVal picture As Object) As System.Drawing.Image
        Return DirectCast(picture, System.Windows.Forms.PictureBox).Image
    End Function

    Friend Shared Function GetPictureImage2(ByVal picture As Object) As System.Drawing.Image
        Return DirectCast(picture, System.Windows.Forms.PictureBox).Image
    End Function

    Friend Shared Function GetPictureImageA(ByVal picture As Object) As System.Drawing.Image
        Return DirectCast(picture, System.Windows.Forms.PictureBox).Image
    End Function

    Friend Shared Function GetPictureImageB(ByVal picture As Object) As System.Drawing.Image
        Return DirectCast(picture, System.Windows.Forms.PictureBox).Image
    End Function

    Friend Shared Function GetPictureInputA(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).picInput
    End Function

    Friend Shared Function GetPictureInputB(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).picInput
    End Function

    Friend Shared Function GetPictureInputQA(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).picInputQ
    End Function

    Friend Shared Function GetPictureInputQB(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).picInputQ
    End Function

    Friend Shared Function GetPictureSizeMode(ByVal picture As Object) As System.Windows.Forms.PictureBoxSizeMode
        Return DirectCast(picture, System.Windows.Forms.PictureBox).SizeMode
    End Function

    ''' <summary>
    ''' Returns cmdPlaySound, whose Enabled is read and set through the ImageButton helpers such as
    ''' IsSoundControlActive and SetSoundControlEnabled.
    ''' </summary>
    Friend Shared Function GetPlaySoundButton(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).cmdPlaySound
    End Function

    Friend Shared Function GetPlaySoundButton2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).cmdPlaySound
    End Function

    Friend Shared Function GetPlaySoundButton3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).cmdPlaySound
    End Function

    Friend Shared Function GetPlaySoundButtonB(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).cmdPlaySound
    End Function

    Friend Shared Function GetPlaySoundButtonC(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).cmdPlaySound
    End Function

    Friend Shared Function GetPlaySoundButtonTwo(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).cmdPlaySound
    End Function

    ''' <summary>
    ''' Returns the player's current WMPPlayState, for example wmppsPlaying while media plays and
    ''' wmppsStopped after StopMedia.
    ''' </summary>
    Friend Shared Function GetPlayState(ByVal player As Object) As WMPLib.WMPPlayState
        Return DirectCast(player, WMPLib.WindowsMediaPlayer).playState
    End Function

    ''' <summary>
    ''' The controls object is what PlayMedia and StopMedia expect. Passing the player itself
    ''' instead makes their DirectCast fail.
    ''' </summary>
    Friend Shared Function GetPlayerControls2(ByVal player As Object) As WMPLib.IWMPControls
        Return DirectCast(player, WMPLib.WindowsMediaPlayer).controls
    End Function

    Friend Shared Function GetPlayerControlsTwo(ByVal player As Object) As WMPLib.IWMPControls
        Return DirectCast(player, WMPLib.WindowsMediaPlayer).controls
    End Function

    ''' <summary>
    ''' Decodes the stored Base64 Unicode constant again on each call instead of keeping the result.
    ''' </summary>
    Friend Shared Function GetPrimaryResource() As String
        Return TextHelpers.DecodeBase64Unicode("QQBiAGIAcgBlAGMAaABlAG4A")
    End Function

    ''' <summary>
    ''' Returns the primary Screen as Object, for GetScreenBounds and GetWorkingAreaB to take back.
    ''' </summary>
    Friend Shared Function GetPrimaryScreen() As Object
        Return System.Windows.Forms.Screen.PrimaryScreen
    End Function

    Friend Shared Function GetPrimaryScreen3() As Object
        Return System.Windows.Forms.Screen.PrimaryScreen
    End Function

    Friend Shared Function GetPrimaryScreenB() As Object
        Return System.Windows.Forms.Screen.PrimaryScreen
    End Function

    ''' <summary>
    ''' Returns txtQuestion. Every GetQuestionText, GetQuestionTextBox and GetQuestionField accessor
    ''' returns this same box.
    ''' </summary>
    Friend Shared Function GetQuestionField(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtQuestion
    End Function

    Friend Shared Function GetQuestionField3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtQuestion
    End Function

    ''' <summary>
    ''' Returns picInputQ, a different box from the picInput returned by the GetInputPicture and
    ''' GetPictureInputA accessors.
    ''' </summary>
    Friend Shared Function GetQuestionImageBox(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).picInputQ
    End Function

    Friend Shared Function GetQuestionPicture2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).picInputQ
    End Function

    Friend Shared Function GetQuestionPicture3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).picInputQ
    End Function

    Friend Shared Function GetQuestionPicture4(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).picInputQ
    End Function

    Friend Shared Function GetQuestionPictureAgain(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).picInputQ
    End Function

    Friend Shared Function GetQuestionPictureField(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).picInputQ
    End Function

    Friend Shared Function GetQuestionPictureSource(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).picInputQ
    End Function

    Friend Shared Function GetQuestionPictureThree(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).picInputQ
    End Function

    Friend Shared Function GetQuestionSource(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtQuestion
    End Function

    Friend Shared Function GetQuestionText(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtQuestion
    End Function

    Friend Shared Function GetQuestionText2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtQuestion
    End Function

    Friend Shared Function GetQuestionTextBox3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtQuestion
    End Function

    Friend Shared Function GetQuestionTextBox4(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtQuestion
    End Function

    Friend Shared Function GetQuestionTextBoxThree(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtQuestion
    End Function

    Friend Shared Function GetQuestionTextBoxTwo(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtQuestion
    End Function

    Friend Shared Function GetQuestionTextField(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtQuestion
    End Function

    Friend Shared Function GetQuestionTextFour(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtQuestion
    End Function

    Friend Shared Function GetQuestionTextThree(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtQuestion
    End Function

    Friend Shared Function GetQuestionTextValue(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).txtQuestion
    End Function

    ''' <summary>
    ''' Returns cmdRemovePicture. The RemovePicture accessors with other suffixes return this same
    ''' button.
    ''' </summary>
    Friend Shared Function GetRemovePictureButton(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).cmdRemovePicture
    End Function

    Friend Shared Function GetRemovePictureButton2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).cmdRemovePicture
    End Function

    Friend Shared Function GetRemovePictureButtonB(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).cmdRemovePicture
    End Function

    Friend Shared Function GetRemovePictureButtonC(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).cmdRemovePicture
    End Function

    Friend Shared Function GetRemovePictureButtonThree(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).cmdRemovePicture
    End Function

    ''' <summary>
    ''' Returns cmdRemoveSound. Its Enabled is read and written through the ImageButton helpers.
    ''' </summary>
    Friend Shared Function GetRemoveSoundButton(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).cmdRemoveSound
    End Function

    Friend Shared Function GetRemoveSoundButton2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).cmdRemoveSound
    End Function

    Friend Shared Function GetRemoveSoundButton3(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).cmdRemoveSound
    End Function

    Friend Shared Function GetRemoveSoundButton4(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).cmdRemoveSound
    End Function

    Friend Shared Function GetRemoveSoundButtonB(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).cmdRemoveSound
    End Function

    Friend Shared Function GetRemoveSoundButtonC(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).cmdRemoveSound
    End Function

    ''' <summary>
    ''' The index must be between 0 and the row count less one, checked with GetRowCount. An index
    ''' outside that range makes the collection throw.
    ''' </summary>
    Friend Shared Function GetRowAt(ByVal rows As Object, ByVal index As Integer) As System.Data.DataRow
        Return DirectCast(rows, System.Data.DataRowCollection)(index)
    End Function

    ''' <summary>
    ''' Returns the number of rows, so 3 rows allow indices 0, 1 and 2 in GetRowAt.
    ''' </summary>
    Friend Shared Function GetRowCount(ByVal rows As Object) As Integer
        Return DirectCast(rows, System.Data.DataRowCollection).Count
    End Function

    ''' <summary>
    ''' Returns a column value by position. A database null comes back as DBNull.Value, not Nothing,
    ''' and passing that to CStr or CInt based helpers throws InvalidCastException.
    ''' </summary>
    Friend Shared Function GetRowItemAt(ByVal row As Object, ByVal index As Integer) As Object
        Return DirectCast(row, System.Data.DataRow)(index)
    End Function

    ''' <summary>
    ''' Returns the miSave menu item, whatever the accessor's name suggests.
    ''' </summary>
    Friend Shared Function GetSafeMenu(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).miSave
    End Function

    Friend Shared Function GetSafeMenuItem2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).miSave
    End Function

    ''' <summary>
    ''' Bounds covers the whole screen, while GetWorkingAreaB leaves out the areas the system
    ''' reserves for its own bars.
    ''' </summary>
    Friend Shared Function GetScreenBounds(ByVal screen As Object) As System.Drawing.Rectangle
        Return DirectCast(screen, System.Windows.Forms.Screen).Bounds
    End Function

    Friend Shared Function GetScreenBounds2(ByVal screen As Object) As System.Drawing.Rectangle
        Return DirectCast(screen, System.Windows.Forms.Screen).Bounds
    End Function

    Friend Shared Function GetScreenBounds3(ByVal screen As Object) As System.Drawing.Rectangle
        Return DirectCast(screen, System.Windows.Forms.Screen).Bounds
    End Function

    ''' <summary>
    ''' Returns the device's current rotation from system settings, such as Angle0 or Angle90.
    ''' </summary>
    Friend Shared Function GetScreenOrientation2() As Microsoft.WindowsCE.Forms.ScreenOrientation
        Return Microsoft.WindowsCE.Forms.SystemSettings.ScreenOrientation
    End Function

    Friend Shared Function GetScreenOrientationB() As Microsoft.WindowsCE.Forms.ScreenOrientation
        Return Microsoft.WindowsCE.Forms.SystemSettings.ScreenOrientation
    End Function

    ''' <summary>
    ''' AutoScrollMargin is the extra space kept around child controls when the scroll area is
    ''' sized. The control passed must be a ScrollableControl, such as a form or panel.
    ''' </summary>
    Friend Shared Function GetScrollMargin(ByVal control As Object) As System.Drawing.Size
        Return DirectCast(control, System.Windows.Forms.ScrollableControl).AutoScrollMargin
    End Function

    ''' <summary>
    ''' Reads ItemText from the resources; GetTertiaryResource reads ItemTextB.
    ''' </summary>
    Friend Shared Function GetSecondaryResource() As String
        Return App.Resources.Strings2.ItemText
    End Function

    Friend Shared Function GetSettingsValue() As Object
        Return bi.PlaybackSession.GetCurrentSource()
    End Function

    ''' <summary>
    ''' Returns cmdShowPicture. Every ShowPictureButton accessor reaches the same button.
    ''' </summary>
    Friend Shared Function GetShowPictureButton(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).cmdShowPicture
    End Function

    Friend Shared Function GetShowPictureButton2(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).cmdShowPicture
    End Function

    Friend Shared Function GetShowPictureButtonB(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).cmdShowPicture
    End Function

    Friend Shared Function GetShowPictureButtonC(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).cmdShowPicture
    End Function

    Friend Shared Function GetShowPictureButtonD(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).cmdShowPicture
    End Function

    Friend Shared Function GetShowPictureButtonThree(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).cmdShowPicture
    End Function

    ''' <summary>
    ''' Len returns 0 for Nothing, so no null test is needed before it. For a String it counts
    ''' characters, so "abc" gives 3.
    ''' </summary>
    Friend Shared Function GetStringLength(ByVal text As Object) As Integer
        Return Microsoft.VisualBasic.Strings.Len(text)
    End Function

    Friend Shared Function GetStringLength2(ByVal text As Object) As Integer
        Return Microsoft.VisualBasic.Strings.Len(text)
    End Function

    Friend Shared Function GetStringLength22(ByVal text As Object) As Integer
        Return Microsoft.VisualBasic.Strings.Len(text)
    End Function

    ''' <summary>
    ''' CopyChoicesToAnswer tests each trimmed answer and the final markup with this. An answer of "
    ''' " trims to "" and gives 0, so it is skipped.
    ''' </summary>
    Friend Shared Function GetStringLength4(ByVal text As Object) As Integer
        Return Microsoft.VisualBasic.Strings.Len(text)
    End Function

    Friend Shared Function GetStringLengthRef(ByVal text As Object) As Integer
        Return Microsoft.VisualBasic.Strings.Len(text)
    End Function

    Friend Shared Function GetSubjectHeaderLabel(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).lblNumOfCards
    End Function

    Friend Shared Function GetSubjectLabel(ByVal form As Object) As Object
        Return DirectCast(form, MainForm).lblNumOfCards
    End Function

    ''' <summary>
    ''' Returns the table's live row collection, so rows added or removed later show up in it.
    ''' </summary>
    Friend Shared Function GetTableRows(ByVal table As Object) As System.Data.DataRowCollection
        Return DirectCast(table, System.Data.DataTable).Rows
    End Function

    Friend Shared Function GetTertiaryResource() As String
        Return App.Resources.Strings2.ItemTextB
    End Function

    Friend Shared Function GetText(ByVal control As Object) As String
        Return DirectCast(control, System.Windows.Forms.Control).Text
    End Function

    Friend Shared Function GetTextBufferCount(ByVal session As Object) As Integer
        Return DirectCast(session, bi.PlaybackSession).PlayerKind
    End Function

    Friend Shared Function GetTextBufferLength(ByVal session As Object) As Integer
        Return DirectCast(session, bi.PlaybackSession).PlayerKind
    End Function

    Friend Shared Function GetTextLength(ByVal text As Object) As Integer
        Return Microsoft.VisualBasic.Strings.Len(text)
    End Function

    Friend Shared Function GetTextLength2(ByVal text As Object) As Integer
        Return Microsoft.VisualBasic.Strings.Len(text)
    End Function

    Friend Shared Function GetTextLengthA(ByVal text As Object) As Integer
        Return Microsoft.VisualBasic.Strings.Len(text)
    End Function

    Friend Shared Function GetTextLengthB(ByVal text As Object) As Integer
        Return Microsoft.VisualBasic.Strings.Len(text)
    End Function

    Friend Shared Function GetTextLengthC(ByVal text As Object) As Integer
        Return Microsoft.VisualBasic.Strings.Len(text)
    End Function

    Friend Shared Function GetTextLengthTwo(ByVal text As Object) As Integer
        Return Microsoft.VisualBasic.Strings.Len(text)
    End Function

    ''' <summary>
    ''' FromArgb with three values builds a fully opaque colour, alpha 255, with red 170, green 183
    ''' and blue 217.
    ''' </summary>
    Friend Shared Function GetThemeColor() As System.Drawing.Color
        Return System.Drawing.Color.FromArgb(170, 183, 217)
    End Function

    Friend Shared Function GetTransparentColor() As System.Drawing.Color
        Return System.Drawing.Color.Transparent
    End Function

    ''' <summary>
    ''' Set this through SetCurrentCursor before a long task; the busy pointer stays until another
    ''' cursor is set.
    ''' </summary>
    Friend Shared Function GetWaitCursor() As System.Windows.Forms.Cursor
        Return System.Windows.Forms.Cursors.WaitCursor
    End Function

    Friend Shared Function GetWhiteColor() As System.Drawing.Color
        Return System.Drawing.Color.White
    End Function

    Friend Shared Function GetWidth(ByVal control As Object) As Integer
        Return DirectCast(control, System.Windows.Forms.Control).Width
    End Function

    Friend Shared Function GetWorkingAreaB(ByVal screen As Object) As System.Drawing.Rectangle
        Return DirectCast(screen, System.Windows.Forms.Screen).WorkingArea
    End Function

    ''' <summary>
    ''' Returns the form's ValidateAndSave result. Calling it runs that method instead of reading a
    ''' stored flag.
    ''' </summary>
    Friend Shared Function HasQuestionLoaded(ByVal form As Object) As Boolean
        Return DirectCast(form, MainForm).ValidateAndSave()
    End Function

    ''' <summary>
    ''' Hide sets Visible to False. The children stay in place and reappear with the control when it
    ''' is shown again.
    ''' </summary>
    Friend Shared Sub HideControl(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).Hide()
    End Sub

    Friend Shared Sub HideControl2(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).Hide()
    End Sub

    Friend Shared Sub HideControlTwo(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).Hide()
    End Sub

    ''' <summary>
    ''' Cursor.Hide and Cursor.Show are meant to be called in pairs; ShowCursor is the counterpart.
    ''' </summary>
    Friend Shared Sub HideCursor()
        System.Windows.Forms.Cursor.Hide()
    End Sub

    ''' <summary>
    ''' Searches from startIndex to the end and returns the match's position in the whole string, or
    ''' -1. For example, ("a,b,c", ",", 2) gives 3. A startIndex greater than the length throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Friend Shared Function IndexOfString(ByVal text As Object, ByVal value As Object, ByVal startIndex As Integer) As Integer
        Return CStr(text).IndexOf(CStr(value), startIndex)
    End Function

    ''' <summary>
    ''' Looks only at count characters starting at startIndex. ("a,b,c", ",", 2, 1) checks just "b"
    ''' and returns -1, while a count of 2 finds 3. A range running past the end throws.
    ''' </summary>
    Friend Shared Function IndexOfStringFrom(ByVal text As Object, ByVal value As Object, ByVal startIndex As Integer, ByVal count As Integer) As Integer
        Return CStr(text).IndexOf(CStr(value), startIndex, count)
    End Function

    ''' <summary>
    ''' Returns a new string with value placed before the character at startIndex, so ("ac", 1, "b")
    ''' gives "abc". A startIndex equal to the length appends. The result is typed As Object, so
    ''' callers cast it back.
    ''' </summary>
    Friend Shared Function InsertString(ByVal text As Object, ByVal startIndex As Integer, ByVal value As Object) As Object
        Return CStr(text).Insert(startIndex, CStr(value))
    End Function

    ''' <summary>
    ''' Formats with the current culture, so -5 gives "-5" with that culture's negative sign.
    ''' </summary>
    Friend Shared Function IntToText(ByVal value As Integer) As String
        Return value.ToString()
    End Function

    ''' <summary>
    ''' Runs ToggleChoicePanel: ResetFields clears every answer field, SetChoicePanelVisible flips
    ''' panMC, and then focus and layout follow the new visibility.
    ''' </summary>
    Friend Shared Sub InvokeIrt(ByVal form As Object)
        DirectCast(form, MainForm).ToggleChoicePanel()
    End Sub

    ''' <summary>
    ''' Forwards to SetChoicePanelVisible. ToggleChoicePanel calls it with the inverse of panMC's
    ''' current Visible, which turns the panel on when hidden and off when shown.
    ''' </summary>
    Friend Shared Sub InvokeIrv(ByVal form As Object, ByVal value As Boolean)
        DirectCast(form, MainForm).SetChoicePanelVisible(value)
    End Sub

    ''' <summary>
    ''' Runs ResetFields, which holds _isClearingFields True while it unticks all eight boxes and
    ''' then empties their texts.
    ''' </summary>
    Friend Shared Sub InvokeIrw(ByVal form As Object)
        DirectCast(form, MainForm).ResetFields()
    End Sub

    ''' <summary>
    ''' Runs UpdatePositions. ToggleChoicePanel takes this branch when panMC shows and all eight
    ''' answer boxes are empty.
    ''' </summary>
    Friend Shared Sub InvokeIsr(ByVal form As Object)
        DirectCast(form, MainForm).UpdatePositions()
    End Sub

    ''' <summary>
    ''' Runs LayoutControls2. ToggleChoicePanel takes this branch when panMC shows and some answer
    ''' box holds text; RunRefreshAction and TriggerIsu run the same method.
    ''' </summary>
    Friend Shared Sub InvokeIsu(ByVal form As Object)
        DirectCast(form, MainForm).LayoutControls2()
    End Sub

    ''' <summary>
    ''' Returns CopyChoicesToAnswer's result, which is True whenever it returns, so False never
    ''' comes back. Calling it rewrites txtAnswer from the choice boxes when any answer is filled,
    ''' and an exception inside reaches the caller.
    ''' </summary>
    Friend Shared Function IsAnswerComplete(ByVal form As Object) As Boolean
        Return DirectCast(form, MainForm).CopyChoicesToAnswer()
    End Function

    ''' <summary>
    ''' Reads Enabled of a Controls.ImageButton. Any other control type passed here fails the cast.
    ''' </summary>
    Friend Shared Function IsButtonEnabledThree(ByVal button As Object) As Boolean
        Return DirectCast(button, Controls.ImageButton).Enabled
    End Function

    Friend Shared Function IsButtonEnabledTwo(ByVal button As Object) As Boolean
        Return DirectCast(button, Controls.ImageButton).Enabled
    End Function

    ''' <summary>
    ''' Returns True when IsPublisherCard reports that the form's _activeItem is not a publisher
    ''' card, and False when it is.
    ''' </summary>
    Friend Shared Function IsCardValid(ByVal form As Object) As Boolean
        Return Not IsPublisherCard(DirectCast(form, MainForm)._activeItem)
    End Function

    ''' <summary>
    ''' Focused is True only for the control that holds keyboard focus itself, not for a panel one
    ''' of whose children has it.
    ''' </summary>
    Friend Shared Function IsControlFocused2(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focused
    End Function

    Friend Shared Function IsControlFocusedFour(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focused
    End Function

    Friend Shared Function IsControlFocusedThree(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focused
    End Function

    Friend Shared Function IsControlFocusedThree2(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focused
    End Function

    Friend Shared Function IsControlFocusedTwo(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focused
    End Function

    Friend Shared Function IsControlFocusedTwo2(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focused
    End Function

    Friend Shared Function IsControlVisible2(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    Friend Shared Function IsControlVisible3(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    Friend Shared Function IsControlVisibleThree(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    Friend Shared Function IsControlVisibleThree2(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    Friend Shared Function IsControlVisibleTwo(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    Friend Shared Function IsControlVisibleTwo2(ByVal control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Visible
    End Function

    ''' <summary>
    ''' Enabled is True while the soft input panel is raised on screen.
    ''' </summary>
    Friend Shared Function IsInputPanelEnabled(ByVal panel As Object) As Boolean
        Return DirectCast(panel, Microsoft.WindowsCE.Forms.InputPanel).Enabled
    End Function

    ''' <summary>
    ''' Returns the result of the form's CommitRecord.
    ''' </summary>
    Friend Shared Function IsIrhSatisfied(ByVal form As Object) As Boolean
        Return DirectCast(form, MainForm).CommitRecord()
    End Function

    Friend Shared Function IsMediaEnabledB(ByVal button As Object) As Boolean
        Return DirectCast(button, Controls.ImageButton).Enabled
    End Function

    Friend Shared Function IsMediaEnabledC(ByVal button As Object) As Boolean
        Return DirectCast(button, Controls.ImageButton).Enabled
    End Function

    ''' <summary>
    ''' This Sub only calls StopPlayback and returns nothing. UpdateQuestionDisplay, its numbered
    ''' variants and the ResetInputStateTwo and Three helpers make the same call.
    ''' </summary>
    Friend Shared Sub IsReadyForAnswer(ByVal form As Object)
        DirectCast(form, MainForm).StopPlayback()
    End Sub

    Friend Shared Function IsSoundControlActive(ByVal button As Object) As Boolean
        Return DirectCast(button, Controls.ImageButton).Enabled
    End Function

    ''' <summary>
    ''' Passes the object through ReportErrorFromSender unchanged. Unlike Report, it takes no flag
    ''' for whether a message is shown.
    ''' </summary>
    Friend Shared Sub LogErrorAlt(ByVal form As Object, ByVal ex As Object)
        ErrorHandling2.ErrorReporter.ReportErrorFromSender(form, DirectCast(ex, System.Exception))
    End Sub

    ''' <summary>
    ''' Report takes the form first, then the exception, then whether to show a message.
    ''' ReportErrorSimple and ReportExceptionState call ReportError instead, which takes no form.
    ''' </summary>
    Friend Shared Sub LogErrorWithFlag(ByVal form As Object, ByVal ex As Object, ByVal showMessage As Boolean)
        ErrorHandling2.ErrorReporter.Report(form, DirectCast(ex, System.Exception), showMessage)
    End Sub

    ''' <summary>
    ''' Returns the path that DataOperations.GetMediaPath gives for the stored name.
    ''' </summary>
    Friend Shared Function LookupRecord(ByVal store As Object, ByVal storedName As Object) As String
        Return DirectCast(store, Interop.DataOperations).GetMediaPath(CStr(storedName))
    End Function

    ''' <summary>
    ''' Returns the drawn size in floating point, such as a width of 57.3. Round it before assigning
    ''' it to an integer Width; RoundValue turns 57.3 into 57.
    ''' </summary>
    Friend Shared Function MeasureText(ByVal graphics As Object, ByVal text As Object, ByVal font As Object) As System.Drawing.SizeF
        Return DirectCast(graphics, System.Drawing.Graphics).MeasureString(CStr(text), DirectCast(font, System.Drawing.Font))
    End Function

    ''' <summary>
    ''' Starts playback of whatever media the player's URL names, so SetPlayerUrl has to come first.
    ''' </summary>
    Friend Shared Sub PlayMedia(ByVal controls As Object)
        DirectCast(controls, WMPLib.IWMPControls).play()
    End Sub

    ''' <summary>
    ''' Returns the store's NormalizeFieldName result for the text.
    ''' </summary>
    Friend Shared Function QueryReportSource(ByVal store As Object, ByVal text As Object) As String
        Return DirectCast(store, Interop.DataOperations).NormalizeFieldName(CStr(text))
    End Function

    ''' <summary>
    ''' UpdateControls reads txtAnswer's font here on each call and assigns it to each numbered
    ''' answer box.
    ''' </summary>
    Friend Shared Function ReadControlFont(ByVal control As Object) As System.Drawing.Font
        Return DirectCast(control, System.Windows.Forms.Control).Font
    End Function

    ''' <summary>
    ''' Calls the form's ResetState; ResetInputState2 and ResetInputStateTwo2 make the same call.
    ''' </summary>
    Friend Shared Sub RefreshCardState(ByVal form As Object)
        DirectCast(form, MainForm).ResetState()
    End Sub

    ''' <summary>
    ''' Refresh invalidates and repaints at once, before returning, rather than waiting for the next
    ''' paint message.
    ''' </summary>
    Friend Shared Sub RefreshControl(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).Refresh()
    End Sub

    Friend Shared Sub RefreshControl2(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).Refresh()
    End Sub

    Friend Shared Sub RefreshControl3(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).Refresh()
    End Sub

    ''' <summary>
    ''' Removes count characters starting at startIndex, so ("abcd", 1, 2) gives "ad". A range past
    ''' the end throws ArgumentOutOfRangeException. The result is typed As Object.
    ''' </summary>
    Friend Shared Function RemoveString(ByVal text As Object, ByVal startIndex As Integer, ByVal count As Integer) As Object
        Return CStr(text).Remove(startIndex, count)
    End Function

    Friend Shared Sub ReportError2(ByVal form As Object, ByVal ex As Object, ByVal showMessage As Boolean)
        ErrorHandling2.ErrorReporter.Report(form, DirectCast(ex, System.Exception), showMessage)
    End Sub

    Friend Shared Sub ReportErrorFour(ByVal form As Object, ByVal ex As Object, ByVal showMessage As Boolean)
        ErrorHandling2.ErrorReporter.Report(form, DirectCast(ex, System.Exception), showMessage)
    End Sub

    Friend Shared Sub ReportErrorSimple(ByVal ex As Object, ByVal showMessage As Boolean)
        ErrorHandling2.ErrorReporter.ReportError(DirectCast(ex, System.Exception), showMessage)
    End Sub

    Friend Shared Sub ReportErrorSimpleThree(ByVal ex As Object, ByVal showMessage As Boolean)
        ErrorHandling2.ErrorReporter.ReportError(DirectCast(ex, System.Exception), showMessage)
    End Sub

    Friend Shared Sub ReportErrorSimpleTwo(ByVal ex As Object, ByVal showMessage As Boolean)
        ErrorHandling2.ErrorReporter.ReportError(DirectCast(ex, System.Exception), showMessage)
    End Sub

    Friend Shared Sub ReportErrorThree(ByVal form As Object, ByVal ex As Object, ByVal showMessage As Boolean)
        ErrorHandling2.ErrorReporter.Report(form, DirectCast(ex, System.Exception), showMessage)
    End Sub

    Friend Shared Sub ReportErrorTwo(ByVal form As Object, ByVal ex As Object, ByVal showMessage As Boolean)
        ErrorHandling2.ErrorReporter.Report(form, DirectCast(ex, System.Exception), showMessage)
    End Sub

    Friend Shared Sub ReportErrorTwo2(ByVal form As Object, ByVal ex As Object, ByVal showMessage As Boolean)
        ErrorHandling2.ErrorReporter.Report(form, DirectCast(ex, System.Exception), showMessage)
    End Sub

    Friend Shared Sub ReportExceptionState(ByVal ex As Object, ByVal showMessage As Boolean)
        ErrorHandling2.ErrorReporter.ReportError(DirectCast(ex, System.Exception), showMessage)
    End Sub

    ''' <summary>
    ''' ToggleChoicePanel hands every exception it catches here with True as the message flag.
    ''' </summary>
    Friend Shared Sub ReportExceptionStateB(ByVal ex As Object, ByVal showMessage As Boolean)
        ErrorHandling2.ErrorReporter.ReportError(DirectCast(ex, System.Exception), showMessage)
    End Sub

    Friend Shared Sub ResetInputState2(ByVal form As Object)
        DirectCast(form, MainForm).ResetState()
    End Sub

    Friend Shared Sub ResetInputStateThree(ByVal form As Object)
        DirectCast(form, MainForm).StopPlayback()
    End Sub

    Friend Shared Sub ResetInputStateTwo(ByVal form As Object)
        DirectCast(form, MainForm).StopPlayback()
    End Sub

    Friend Shared Sub ResetInputStateTwo2(ByVal form As Object)
        DirectCast(form, MainForm).ResetState()
    End Sub

    ''' <summary>
    ''' Calls RefreshControls, as the TriggerIre helpers do.
    ''' </summary>
    Friend Shared Sub ResetQuestionState(ByVal form As Object)
        DirectCast(form, MainForm).RefreshControls()
    End Sub

    ''' <summary>
    ''' Math.Round with no mode rounds halves to the even neighbour: 2.5 gives 2, 3.5 gives 4 and
    ''' 2.6 gives 3. The result stays a Double.
    ''' </summary>
    Friend Shared Function RoundToNearest(ByVal value As Double) As Double
        Return System.Math.Round(value)
    End Function

    Friend Shared Function RoundValue(ByVal value As Double) As Double
        Return System.Math.Round(value)
    End Function

    Friend Shared Function RoundValue2(ByVal value As Double) As Double
        Return System.Math.Round(value)
    End Function

    Friend Shared Function RoundValue3(ByVal value As Double) As Double
        Return System.Math.Round(value)
    End Function

    Friend Shared Function RoundValue4(ByVal value As Double) As Double
        Return System.Math.Round(value)
    End Function

    ''' <summary>
    ''' Calls the form's LoadCard.
    ''' </summary>
    Friend Shared Sub RunRedrawAction(ByVal form As Object)
        DirectCast(form, MainForm).LoadCard()
    End Sub

    Friend Shared Sub RunRefreshAction(ByVal form As Object)
        DirectCast(form, MainForm).LayoutControls2()
    End Sub

    ''' <summary>
    ''' Calls the form's CreateHardwareButtons, whatever the helper's name suggests.
    ''' </summary>
    Friend Shared Sub RunSaveAction(ByVal form As Object)
        DirectCast(form, MainForm).CreateHardwareButtons()
    End Sub

    ''' <summary>
    ''' Runs UpdateControls, which copies txtAnswer's colour and font onto panMC and the choice
    ''' controls. Run it again after changing txtAnswer's look so the choices follow.
    ''' </summary>
    Friend Shared Sub RunSetupAction(ByVal form As Object)
        DirectCast(form, MainForm).UpdateControls()
    End Sub

    ''' <summary>
    ''' Calls UpdatePositions, the same method InvokeIsr runs.
    ''' </summary>
    Friend Shared Sub RunWriteAction(ByVal form As Object)
        DirectCast(form, MainForm).UpdatePositions()
    End Sub

    ''' <summary>
    ''' Selects all the text so typing replaces it. The selection only shows while the box has
    ''' focus.
    ''' </summary>
    Friend Shared Sub SelectAllText(ByVal textBox As Object)
        DirectCast(textBox, System.Windows.Forms.TextBox).SelectAll()
    End Sub

    ''' <summary>
    ''' Moves the control to the bottom of its parent's z-order, the reverse of the
    ''' BringControlToFront helpers.
    ''' </summary>
    Friend Shared Sub SendControlToBackB(ByVal control As Object)
        DirectCast(control, System.Windows.Forms.Control).SendToBack()
    End Sub

    Friend Shared Sub SetActionButtonEnabled(ByVal button As Object, ByVal value As Boolean)
        DirectCast(button, Controls.ImageButton).Enabled = value
    End Sub

    ''' <summary>
    ''' Forwards to SetChoicePanelVisible, like SetInputState and SetInputStateTwo.
    ''' </summary>
    Friend Shared Sub SetAnswerFormState(ByVal form As Object, ByVal value As Boolean)
        DirectCast(form, MainForm).SetChoicePanelVisible(value)
    End Sub

    ''' <summary>
    ''' Takes positive offsets, so (0, 40) scrolls down 40 pixels. Reading AutoScrollPosition back
    ''' gives those offsets negated, so a value read must be negated before it is set again.
    ''' </summary>
    Friend Shared Sub SetAutoScrollPosition(ByVal control As Object, ByVal value As System.Drawing.Point)
        DirectCast(control, System.Windows.Forms.ScrollableControl).AutoScrollPosition = value
    End Sub

    Friend Shared Sub SetButtonEnabledThree(ByVal button As Object, ByVal value As Boolean)
        DirectCast(button, Controls.ImageButton).Enabled = value
    End Sub

    Friend Shared Sub SetButtonEnabledTwo(ByVal button As Object, ByVal value As Boolean)
        DirectCast(button, Controls.ImageButton).Enabled = value
    End Sub

    ''' <summary>
    ''' Setting Checked raises CheckedChanged only when the value actually changes. ResetFields uses
    ''' this to untick all eight boxes while _isClearingFields is True.
    ''' </summary>
    Friend Shared Sub SetCheckBoxChecked(ByVal checkBox As Object, ByVal value As Boolean)
        DirectCast(checkBox, System.Windows.Forms.CheckBox).Checked = value
    End Sub

    Friend Shared Sub SetCheckBoxCheckedRef(ByVal checkBox As Object, ByVal value As Boolean)
        DirectCast(checkBox, System.Windows.Forms.CheckBox).Checked = value
    End Sub

    ''' <summary>
    ''' UpdateControls sets every choice control's colour through this.
    ''' </summary>
    Friend Shared Sub SetControlBackColor2(ByVal control As Object, ByVal value As System.Drawing.Color)
        DirectCast(control, System.Windows.Forms.Control).BackColor = value
    End Sub

    Friend Shared Sub SetControlBackground(ByVal control As Object, ByVal value As System.Drawing.Color)
        DirectCast(control, System.Windows.Forms.Control).BackColor = value
    End Sub

    ''' <summary>
    ''' Sets Text; for a form that is its title.
    ''' </summary>
    Friend Shared Sub SetControlCaption(ByVal control As Object, ByVal value As String)
        DirectCast(control, System.Windows.Forms.Control).Text = value
    End Sub

    Friend Shared Sub SetControlFont(ByVal control As Object, ByVal value As System.Drawing.Font)
        DirectCast(control, System.Windows.Forms.Control).Font = value
    End Sub

    Friend Shared Sub SetControlFont2(ByVal control As Object, ByVal value As System.Drawing.Font)
        DirectCast(control, System.Windows.Forms.Control).Font = value
    End Sub

    Friend Shared Sub SetControlHeight2(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Height = value
    End Sub

    Friend Shared Sub SetControlHeight3(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Height = value
    End Sub

    Friend Shared Sub SetControlHeight4(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Height = value
    End Sub

    ''' <summary>
    ''' Moves the control horizontally within its parent's client area and leaves its width
    ''' unchanged.
    ''' </summary>
    Friend Shared Sub SetControlLeft(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Left = value
    End Sub

    Friend Shared Sub SetControlLocation(ByVal control As Object, ByVal value As System.Drawing.Point)
        DirectCast(control, System.Windows.Forms.Control).Location = value
    End Sub

    Friend Shared Sub SetControlLocation2(ByVal control As Object, ByVal value As System.Drawing.Point)
        DirectCast(control, System.Windows.Forms.Control).Location = value
    End Sub

    Friend Shared Sub SetControlLocation3(ByVal control As Object, ByVal value As System.Drawing.Point)
        DirectCast(control, System.Windows.Forms.Control).Location = value
    End Sub

    Friend Shared Sub SetControlSize(ByVal control As Object, ByVal value As System.Drawing.Size)
        DirectCast(control, System.Windows.Forms.Control).Size = value
    End Sub

    Friend Shared Sub SetControlSizeB(ByVal control As Object, ByVal value As System.Drawing.Size)
        DirectCast(control, System.Windows.Forms.Control).Size = value
    End Sub

    Friend Shared Sub SetControlTabIndex(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).TabIndex = value
    End Sub

    ''' <summary>
    ''' UpdateControls gives answers 1 to 8 tab indices 1 to 8 through this.
    ''' </summary>
    Friend Shared Sub SetControlTabIndex2(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).TabIndex = value
    End Sub

    ''' <summary>
    ''' SetChoicePanelVisible gives index 1 to either panMC or txtAnswer through this.
    ''' </summary>
    Friend Shared Sub SetControlTabIndex22(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).TabIndex = value
    End Sub

    ''' <summary>
    ''' With TabStop False the control is skipped by Tab but can still take focus by a tap or by
    ''' Focus. UpdateControls clears it on the eight tick boxes.
    ''' </summary>
    Friend Shared Sub SetControlTabStop(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).TabStop = value
    End Sub

    ''' <summary>
    ''' Tag stores any object without interpreting it, and GetControlTag returns exactly what was
    ''' stored here.
    ''' </summary>
    Friend Shared Sub SetControlTag(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.Control).Tag = value
    End Sub

    Friend Shared Sub SetControlTag2(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.Control).Tag = value
    End Sub

    Friend Shared Sub SetControlTag3(ByVal control As Object, ByVal value As Object)
        DirectCast(control, System.Windows.Forms.Control).Tag = value
    End Sub

    Friend Shared Sub SetControlText(ByVal control As Object, ByVal value As String)
        DirectCast(control, System.Windows.Forms.Control).Text = value
    End Sub

    Friend Shared Sub SetControlText2(ByVal control As Object, ByVal value As String)
        DirectCast(control, System.Windows.Forms.Control).Text = value
    End Sub

    Friend Shared Sub SetControlText3(ByVal control As Object, ByVal value As String)
        DirectCast(control, System.Windows.Forms.Control).Text = value
    End Sub

    ''' <summary>
    ''' ResetFields empties txtAnswer and the eight choice texts with this. Each box that was not
    ''' already empty raises TextChanged while _isClearingFields is True.
    ''' </summary>
    Friend Shared Sub SetControlText4(ByVal control As Object, ByVal value As String)
        DirectCast(control, System.Windows.Forms.Control).Text = value
    End Sub

    Friend Shared Sub SetControlTextAgain(ByVal control As Object, ByVal value As String)
        DirectCast(control, System.Windows.Forms.Control).Text = value
    End Sub

    ''' <summary>
    ''' CopyChoicesToAnswer writes its markup to txtAnswer through this, replacing the previous text
    ''' rather than appending to it.
    ''' </summary>
    Friend Shared Sub SetControlTextAlt(ByVal control As Object, ByVal value As String)
        DirectCast(control, System.Windows.Forms.Control).Text = value
    End Sub

    ''' <summary>
    ''' Sets ForeColor, the text colour; background colour goes through SetControlBackColor2 or
    ''' SetControlBackground.
    ''' </summary>
    Friend Shared Sub SetControlTextColor(ByVal control As Object, ByVal value As System.Drawing.Color)
        DirectCast(control, System.Windows.Forms.Control).ForeColor = value
    End Sub

    Friend Shared Sub SetControlTextRef3(ByVal control As Object, ByVal value As String)
        DirectCast(control, System.Windows.Forms.Control).Text = value
    End Sub

    Friend Shared Sub SetControlTop(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Top = value
    End Sub

    Friend Shared Sub SetControlTop2(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Top = value
    End Sub

    Friend Shared Sub SetControlTop3(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Top = value
    End Sub

    ''' <summary>
    ''' The only Visible setter in this class that tests for Nothing. A missing control is skipped
    ''' here, while the other setters throw NullReferenceException.
    ''' </summary>
    Friend Shared Sub SetControlVisible(ByVal control As Object, ByVal value As Boolean)
        If control IsNot Nothing Then DirectCast(control, System.Windows.Forms.Control).Visible = value
    End Sub

    Friend Shared Sub SetControlVisible3(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = value
    End Sub

    Friend Shared Sub SetControlVisible4(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = value
    End Sub

    Friend Shared Sub SetControlVisible6(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = value
    End Sub

    Friend Shared Sub SetControlVisibleFour(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = value
    End Sub

    Friend Shared Sub SetControlVisibleThree(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = value
    End Sub

    Friend Shared Sub SetControlVisibleThree2(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = value
    End Sub

    Friend Shared Sub SetControlVisibleTwo(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = value
    End Sub

    Friend Shared Sub SetControlVisibleTwo2(ByVal control As Object, ByVal value As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = value
    End Sub

    Friend Shared Sub SetControlWidth2(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Width = value
    End Sub

    Friend Shared Sub SetControlWidth3(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Width = value
    End Sub

    ''' <summary>
    ''' Cursor.Current applies to the whole application and stays until another cursor is set. Every
    ''' switch to GetWaitCursor therefore needs a matching GetDefaultCursor on each path, including
    ''' when an exception is thrown.
    ''' </summary>
    Friend Shared Sub SetCurrentCursor(ByVal cursor As Object)
        System.Windows.Forms.Cursor.Current = DirectCast(cursor, System.Windows.Forms.Cursor)
    End Sub

    Friend Shared Sub SetFormControlBoxFlag(ByVal form As Object, ByVal value As Boolean)
        DirectCast(form, System.Windows.Forms.Form).ControlBox = value
    End Sub

    ''' <summary>
    ''' Replaces the form's menu bar; assigning Nothing removes it.
    ''' </summary>
    Friend Shared Sub SetFormMainMenu(ByVal form As Object, ByVal menu As Object)
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub SetFormMenu3(ByVal form As Object, ByVal menu As Object)
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub SetFormMenu4(ByVal form As Object, ByVal menu As Object)
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub SetFormMenuAgain(ByVal form As Object, ByVal menu As Object)
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub SetFormMenuFive(ByVal form As Object, ByVal menu As Object)
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub SetFormMenuFour(ByVal form As Object, ByVal menu As Object)
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub SetFormMenuThree(ByVal form As Object, ByVal menu As Object)
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub SetFormMenuThree2(ByVal form As Object, ByVal menu As Object)
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub SetFormMenuTwo(ByVal form As Object, ByVal menu As Object)
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub SetFormMenuTwo2(ByVal form As Object, ByVal menu As Object)
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub SetFormMinimizeBoxFlag(ByVal form As Object, ByVal value As Boolean)
        DirectCast(form, System.Windows.Forms.Form).MinimizeBox = value
    End Sub

    ''' <summary>
    ''' Routes presses of the button's HardwareKey to this control as key events.
    ''' </summary>
    Friend Shared Sub SetHardwareButtonTarget(ByVal button As Object, ByVal control As Object)
        DirectCast(button, Microsoft.WindowsCE.Forms.HardwareButton).AssociatedControl = DirectCast(control, System.Windows.Forms.Control)
    End Sub

    ''' <summary>
    ''' Chooses which physical key the HardwareButton watches. It is combined with
    ''' SetHardwareButtonTarget so the presses reach a control.
    ''' </summary>
    Friend Shared Sub SetHardwareKey(ByVal button As Object, ByVal value As Microsoft.WindowsCE.Forms.HardwareKeys)
        DirectCast(button, Microsoft.WindowsCE.Forms.HardwareButton).HardwareKey = value
    End Sub

    Friend Shared Sub SetHeight(ByVal control As Object, ByVal value As Integer)
        DirectCast(control, System.Windows.Forms.Control).Height = value
    End Sub

    ''' <summary>
    ''' Sets the image drawn on a Controls.ImageButton.
    ''' </summary>
    Friend Shared Sub SetHolderPicture(ByVal button As Object, ByVal image As Object)
        DirectCast(button, Controls.ImageButton).Image = DirectCast(image, System.Drawing.Image)
    End Sub

    ''' <summary>
    ''' True raises the soft input panel and False lowers it.
    ''' </summary>
    Friend Shared Sub SetInputPanelEnabled(ByVal panel As Object, ByVal value As Boolean)
        DirectCast(panel, Microsoft.WindowsCE.Forms.InputPanel).Enabled = value
    End Sub

    Friend Shared Sub SetInputPanelEnabledTwo(ByVal panel As Object, ByVal value As Boolean)
        DirectCast(panel, Microsoft.WindowsCE.Forms.InputPanel).Enabled = value
    End Sub

    ''' <summary>
    ''' Replaces the form's InputPanel1 field, after which the earlier panel is no longer reachable
    ''' through the GetInputPanel accessors.
    ''' </summary>
    Friend Shared Sub SetInputPanelThree(ByVal form As Object, ByVal panel As Object)
        DirectCast(form, MainForm).InputPanel1 = DirectCast(panel, Microsoft.WindowsCE.Forms.InputPanel)
    End Sub

    Friend Shared Sub SetInputPanelTwo(ByVal form As Object, ByVal panel As Object)
        DirectCast(form, MainForm).InputPanel1 = DirectCast(panel, Microsoft.WindowsCE.Forms.InputPanel)
    End Sub

    Friend Shared Sub SetInputState(ByVal form As Object, ByVal value As Boolean)
        DirectCast(form, MainForm).SetChoicePanelVisible(value)
    End Sub

    Friend Shared Sub SetInputStateTwo(ByVal form As Object, ByVal value As Boolean)
        DirectCast(form, MainForm).SetChoicePanelVisible(value)
    End Sub

    ''' <summary>
    ''' Calls SetWaitCursor, the same method ApplyCardEditState reaches.
    ''' </summary>
    Friend Shared Sub SetIrlFlag(ByVal form As Object, ByVal value As Boolean)
        DirectCast(form, MainForm).SetWaitCursor(value)
    End Sub

    ''' <summary>
    ''' With True, the form's key events fire before the focused control's, so the form sees keys
    ''' whatever control holds focus.
    ''' </summary>
    Friend Shared Sub SetKeyPreview(ByVal form As Object, ByVal value As Boolean)
        DirectCast(form, System.Windows.Forms.Form).KeyPreview = value
    End Sub

    Friend Shared Sub SetMainMenu(ByVal form As Object, ByVal menu As Object)
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub SetMainMenuTwo(ByVal form As Object, ByVal menu As Object)
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    Friend Shared Sub SetMediaEnabledB(ByVal button As Object, ByVal value As Boolean)
        DirectCast(button, Controls.ImageButton).Enabled = value
    End Sub

    Friend Shared Sub SetMediaEnabledC(ByVal button As Object, ByVal value As Boolean)
        DirectCast(button, Controls.ImageButton).Enabled = value
    End Sub

    ''' <summary>
    ''' A disabled menu item stays visible but ignores taps.
    ''' </summary>
    Friend Shared Sub SetMenuItemEnabled(ByVal item As Object, ByVal value As Boolean)
        DirectCast(item, System.Windows.Forms.MenuItem).Enabled = value
    End Sub

    Friend Shared Sub SetMenuItemEnabled2(ByVal item As Object, ByVal value As Boolean)
        DirectCast(item, System.Windows.Forms.MenuItem).Enabled = value
    End Sub

    Friend Shared Sub SetMenuItemText(ByVal item As Object, ByVal value As String)
        DirectCast(item, System.Windows.Forms.MenuItem).Text = value
    End Sub

    ''' <summary>
    ''' Passing Nothing clears the picture box.
    ''' </summary>
    Friend Shared Sub SetPictureBoxImage(ByVal picture As Object, ByVal value As System.Drawing.Image)
        DirectCast(picture, System.Windows.Forms.PictureBox).Image = value
    End Sub

    Friend Shared Sub SetPictureImage(ByVal picture As Object, ByVal value As System.Drawing.Image)
        DirectCast(picture, System.Windows.Forms.PictureBox).Image = value
    End Sub

    ''' <summary>
    ''' StretchImage scales the image to the box, CenterImage keeps its pixel size centred, and
    ''' Normal draws it from the top-left corner.
    ''' </summary>
    Friend Shared Sub SetPictureSizeMode(ByVal picture As Object, ByVal value As System.Windows.Forms.PictureBoxSizeMode)
        DirectCast(picture, System.Windows.Forms.PictureBox).SizeMode = value
    End Sub

    ''' <summary>
    ''' Setting URL loads the named media. With the player's autoStart setting on, playback begins
    ''' without PlayMedia.
    ''' </summary>
    Friend Shared Sub SetPlayerUrl(ByVal player As Object, ByVal url As String)
        DirectCast(player, WMPLib.WindowsMediaPlayer).URL = url
    End Sub

    ''' <summary>
    ''' Forwards the flag to the form's StartPlayback.
    ''' </summary>
    Friend Shared Sub SetQuestionDisplayState(ByVal form As Object, ByVal value As Boolean)
        DirectCast(form, MainForm).StartPlayback(value)
    End Sub

    ''' <summary>
    ''' A value beyond the text length puts the caret at the end, and a negative value throws.
    ''' </summary>
    Friend Shared Sub SetSelectionStart(ByVal textBox As Object, ByVal value As Integer)
        DirectCast(textBox, System.Windows.Forms.TextBox).SelectionStart = value
    End Sub

    Friend Shared Sub SetSoundControlEnabled(ByVal button As Object, ByVal value As Boolean)
        DirectCast(button, Controls.ImageButton).Enabled = value
    End Sub

    ''' <summary>
    ''' WordWrap, set through SetTextBoxWordWrap, only takes effect while Multiline is True.
    ''' </summary>
    Friend Shared Sub SetTextBoxMultiline(ByVal textBox As Object, ByVal value As Boolean)
        DirectCast(textBox, System.Windows.Forms.TextBox).Multiline = value
    End Sub

    Friend Shared Sub SetTextBoxWordWrap(ByVal textBox As Object, ByVal value As Boolean)
        DirectCast(textBox, System.Windows.Forms.TextBox).WordWrap = value
    End Sub

    Friend Shared Sub SetTextBufferValue(ByVal session As Object, ByVal path As String)
        DirectCast(session, bi.PlaybackSession).Prepare(path)
    End Sub

    ''' <summary>
    ''' This overload passes no buttons, so the box shows a single OK button.
    ''' ShowMessageWithOptionsTwo is the helper that takes buttons, icon and default button.
    ''' </summary>
    Friend Shared Function ShowConfirmDialog(ByVal text As Object, ByVal caption As Object) As System.Windows.Forms.DialogResult
        Return System.Windows.Forms.MessageBox.Show(CStr(text), CStr(caption))
    End Function

    Friend Shared Sub ShowCursor()
        System.Windows.Forms.Cursor.Show()
    End Sub

    ''' <summary>
    ''' The text is the message body and the caption its title; the call blocks until the user
    ''' closes the box.
    ''' </summary>
    Friend Shared Function ShowMessageBox(ByVal text As Object, ByVal caption As Object) As System.Windows.Forms.DialogResult
        Return System.Windows.Forms.MessageBox.Show(CStr(text), CStr(caption))
    End Function

    Friend Shared Function ShowMessageBoxThree(ByVal text As Object, ByVal caption As Object) As System.Windows.Forms.DialogResult
        Return System.Windows.Forms.MessageBox.Show(CStr(text), CStr(caption))
    End Function

    Friend Shared Function ShowMessageBoxTwo(ByVal text As Object, ByVal caption As Object) As System.Windows.Forms.DialogResult
        Return System.Windows.Forms.MessageBox.Show(CStr(text), CStr(caption))
    End Function

    Friend Shared Function ShowMessageDialog(ByVal text As Object, ByVal caption As Object) As System.Windows.Forms.DialogResult
        Return System.Windows.Forms.MessageBox.Show(CStr(text), CStr(caption))
    End Function

    Friend Shared Function ShowMessageDialog2(ByVal text As Object, ByVal caption As Object) As System.Windows.Forms.DialogResult
        Return System.Windows.Forms.MessageBox.Show(CStr(text), CStr(caption))
    End Function

    Friend Shared Function ShowMessageThree(ByVal text As Object, ByVal caption As Object) As System.Windows.Forms.DialogResult
        Return System.Windows.Forms.MessageBox.Show(CStr(text), CStr(caption))
    End Function

    Friend Shared Function ShowMessageTwo(ByVal text As Object, ByVal caption As Object) As System.Windows.Forms.DialogResult
        Return System.Windows.Forms.MessageBox.Show(CStr(text), CStr(caption))
    End Function

    ''' <summary>
    ''' Returns which button closed the box, such as DialogResult.Yes with MessageBoxButtons.YesNo.
    ''' The defaultButton chooses which button starts selected.
    ''' </summary>
    Friend Shared Function ShowMessageWithOptionsTwo(ByVal text As Object, ByVal caption As Object, ByVal buttons As System.Windows.Forms.MessageBoxButtons, ByVal icon As System.Windows.Forms.MessageBoxIcon, ByVal defaultButton As System.Windows.Forms.MessageBoxDefaultButton) As System.Windows.Forms.DialogResult
        Return System.Windows.Forms.MessageBox.Show(CStr(text), CStr(caption), buttons, icon, defaultButton)
    End Function

    ''' <summary>
    ''' Blocks the calling thread; on the UI thread the form neither repaints nor responds for that
    ''' time. A value of zero gives up the rest of the time slice.
    ''' </summary>
    Friend Shared Sub SleepMilliseconds(ByVal milliseconds As Integer)
        System.Threading.Thread.Sleep(milliseconds)
    End Sub

    ''' <summary>
    ''' Splits at any of the characters and keeps empty pieces, so "a,,b" with ',' gives "a", "" and
    ''' "b". A text with no separator gives one element holding the whole text.
    ''' </summary>
    Friend Shared Function SplitStringByChars(ByVal text As Object, ByVal separators As Char()) As String()
        Return CStr(text).Split(separators)
    End Function

    ''' <summary>
    ''' A limit of -1 returns every piece, while a limit of 2 stops after the first delimiter, so
    ''' ("a-b-c", "-", 2) gives "a" and "b-c". CompareMethod.Text matches the delimiter without
    ''' regard to case.
    ''' </summary>
    Friend Shared Function SplitStringVisualBasic(ByVal text As Object, ByVal delimiter As Object, ByVal limit As Integer, ByVal compare As Microsoft.VisualBasic.CompareMethod) As String()
        Return Microsoft.VisualBasic.Strings.Split(CStr(text), CStr(delimiter), limit, compare)
    End Function

    Friend Shared Function SplitText(ByVal text As Object, ByVal separators As Char()) As String()
        Return CStr(text).Split(separators)
    End Function

    ''' <summary>
    ''' Stops playback through the controls object while leaving the media loaded, unlike
    ''' ClosePlayer2.
    ''' </summary>
    Friend Shared Sub StopMedia(ByVal controls As Object)
        DirectCast(controls, WMPLib.IWMPControls).stop()
    End Sub

    ''' <summary>
    ''' Compares case-sensitively under the current culture, so ("Song.WAV", ".wav") is False.
    ''' Lowering both sides with ToLowerString first gives a case-free test.
    ''' </summary>
    Friend Shared Function StringEndsWith(ByVal text As Object, ByVal value As Object) As Boolean
        Return CStr(text).EndsWith(CStr(value))
    End Function

    ''' <summary>
    ''' Returns the first position or -1, so ("a.b.c", ".") gives 1; StringLastIndexOf gives 3 for
    ''' the same input.
    ''' </summary>
    Friend Shared Function StringIndexOf(ByVal text As Object, ByVal value As Object) As Integer
        Return CStr(text).IndexOf(CStr(value))
    End Function

    Friend Shared Function StringLastIndexOf(ByVal text As Object, ByVal value As Object) As Integer
        Return CStr(text).LastIndexOf(CStr(value))
    End Function

    ''' <summary>
    ''' Replaces every occurrence, so ("a.b.c", ".", "/") gives "a/b/c". An empty oldValue throws
    ''' ArgumentException.
    ''' </summary>
    Friend Shared Function StringReplace(ByVal text As Object, ByVal oldValue As Object, ByVal newValue As Object) As String
        Return CStr(text).Replace(CStr(oldValue), CStr(newValue))
    End Function

    Friend Shared Function StringStartsWith(ByVal text As Object, ByVal value As Object) As Boolean
        Return CStr(text).StartsWith(CStr(value))
    End Function

    ''' <summary>
    ''' Returns the text from startIndex to the end. A startIndex equal to the length gives "", and
    ''' a larger one throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend Shared Function SubstringFrom(ByVal text As Object, ByVal startIndex As Integer) As String
        Return CStr(text).Substring(startIndex)
    End Function

    ''' <summary>
    ''' ("abcdef", 2, 3) gives "cde". A startIndex plus length past the end throws.
    ''' </summary>
    Friend Shared Function SubstringRange(ByVal text As Object, ByVal startIndex As Integer, ByVal length As Integer) As String
        Return CStr(text).Substring(startIndex, length)
    End Function

    ''' <summary>
    ''' CInt rounds halves to even and accepts numeric strings: 2.5 gives 2, 3.5 gives 4 and "12"
    ''' gives 12. Nothing gives 0, while non-numeric text or DBNull throws InvalidCastException and
    ''' values past the Integer range throw OverflowException.
    ''' </summary>
    Friend Shared Function ToIntegerValue(ByVal value As Object) As Integer
        Return CInt(value)
    End Function

    ''' <summary>
    ''' Lowers the text with the current culture, so the result for some letters depends on the
    ''' device's language setting.
    ''' </summary>
    Friend Shared Function ToLowerString(ByVal text As Object) As String
        Return CStr(text).ToLower()
    End Function

    ''' <summary>
    ''' Calls the form's ChoosePicture.
    ''' </summary>
    Friend Shared Sub TriggerIqx(ByVal form As Object)
        DirectCast(form, MainForm).ChoosePicture()
    End Sub

    Friend Shared Sub TriggerIre(ByVal form As Object)
        DirectCast(form, MainForm).RefreshControls()
    End Sub

    Friend Shared Sub TriggerIreFive(ByVal form As Object)
        DirectCast(form, MainForm).RefreshControls()
    End Sub

    Friend Shared Sub TriggerIreFour(ByVal form As Object)
        DirectCast(form, MainForm).RefreshControls()
    End Sub

    Friend Shared Sub TriggerIreTwo(ByVal form As Object)
        DirectCast(form, MainForm).RefreshControls()
    End Sub

    ''' <summary>
    ''' Calls LayoutControls, a different method from the LayoutControls2 that TriggerIsu runs.
    ''' </summary>
    Friend Shared Sub TriggerIrk(ByVal form As Object)
        DirectCast(form, MainForm).LayoutControls()
    End Sub

    Friend Shared Sub TriggerIrkRepeat(ByVal form As Object)
        DirectCast(form, MainForm).LayoutControls()
    End Sub

    Friend Shared Sub TriggerIsu(ByVal form As Object)
        DirectCast(form, MainForm).LayoutControls2()
    End Sub

    ''' <summary>
    ''' Removes leading and trailing spaces and turns Nothing into an empty string. Inner spaces
    ''' stay, so "  a b " gives "a b".
    ''' </summary>
    Friend Shared Function TrimString(ByVal text As Object) As String
        Return Microsoft.VisualBasic.Strings.Trim(CStr(text))
    End Function

    ''' <summary>
    ''' CopyChoicesToAnswer trims each answer through this both for the emptiness test and for the
    ''' text placed between the markers, so "  Rome " is stored as "Rome".
    ''' </summary>
    Friend Shared Function TrimString2(ByVal text As Object) As String
        Return Microsoft.VisualBasic.Strings.Trim(CStr(text))
    End Function

    Friend Shared Function TrimStringAlt(ByVal text As Object) As String
        Return Microsoft.VisualBasic.Strings.Trim(CStr(text))
    End Function

    Friend Shared Function TrimStringValue(ByVal text As Object) As String
        Return Microsoft.VisualBasic.Strings.Trim(CStr(text))
    End Function

    Friend Shared Sub UpdateQuestionDisplay(ByVal form As Object)
        DirectCast(form, MainForm).StopPlayback()
    End Sub

    Friend Shared Sub UpdateQuestionDisplayThree(ByVal form As Object)
        DirectCast(form, MainForm).StopPlayback()
    End Sub

    Friend Shared Sub UpdateQuestionDisplayTwo(ByVal form As Object)
        DirectCast(form, MainForm).StopPlayback()
    End Sub

    ''' <summary>
    ''' Blocks until the finalizer queue is empty. After a collection this lets finalizers release
    ''' their resources before the caller continues, and a second collection can then reclaim the
    ''' finalized objects.
    ''' </summary>
    Friend Shared Sub WaitForFinalizers()
        System.GC.WaitForPendingFinalizers()
    End Sub

    Friend Shared Sub WaitForFinalizersThree()
        System.GC.WaitForPendingFinalizers()
    End Sub

    Friend Shared Sub WaitForFinalizersTwo()
        System.GC.WaitForPendingFinalizers()
    End Sub

End Class
End Namespace
