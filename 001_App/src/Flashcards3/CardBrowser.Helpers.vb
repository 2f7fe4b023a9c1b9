Imports System.Runtime.CompilerServices

Namespace Flashcards3
Partial Public Class CardBrowser

    ''' <summary>
    ''' Places and labels the controls (the designer's own places and texts were in a resource file that
    ''' did not come with the code); sized for a 240 pixel wide screen, ResizeColumns widens them.
    ''' </summary>
    Private Sub ApplyLayout()
        ' Lays out a 240 by 268 client area. A 42-pixel header band holds the two captions and
        ' combos, the grid runs from y 42 to 246, and the two count labels sit at y 249.
        Me.ClientSize = New Size(240, 268)
        ' Label2 spans the header band behind the captions; passing "" clears its text.
        Place(Label2, 0, 0, 240, 42, "")
        Place(lblDescSubject, 2, 1, 116, 16, "Fach")
        Place(lblDescLesson, 121, 1, 116, 16, "Lektion")
        ' The subject combo covers x 0 to 120 and the lesson combo x 119 to 240, splitting the
        ' width between them. Passing Nothing keeps whatever text they already hold.
        Place(cboSelectSubject, 0, 18, 120, 22, Nothing)
        Place(cboSelectLesson, 119, 18, 121, 22, Nothing)
        Place(dgCards, 0, 42, 240, 204, Nothing)
        Place(lblNumOfCards, 2, 249, 116, 16, "")
        Place(lblNumOfSelectedCards, 121, 249, 116, 16, "")
        ' Anchoring the grid on all four sides lets it grow with the form, while the count labels
        ' stay pinned to the bottom left.
        dgCards.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        lblNumOfCards.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        lblNumOfSelectedCards.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        miCancel.Text = "Zurück"
        miEdit.Text = "Menü"
        miMove.Text = "Verschieben nach"
        ' Each level item is captioned from its position in miMove's item list, not from its name.
        ' For example, an item at index 2 reads "Stufe 2". An item not in miMove would read "Stufe
        ' -1", because IndexOf returns -1 for a missing item.
        For Each item As MenuItem In New MenuItem() {miLevel0, miLevel1, miLevel2, miLevel3, miLevel4, miLevel5}
            item.Text = "Stufe " & miMove.MenuItems.IndexOf(item).ToString()
        Next
        ' A menu item whose Text is "-" is drawn as a separator line.
        MenuItem2.Text = "-"
        miActivateCards.Text = "Karten aktivieren"
        miAddReverseCard.Text = "Umgekehrte Karten anlegen"
        miSelectAll.Text = "Alle auswählen"
        miUnselect.Text = "Auswahl aufheben"
        miEditCard.Text = "Karte bearbeiten"
        MenuItem1.Text = "-"
        miDeleteCards.Text = "Karten löschen"
    End Sub

    ''' <summary>
    ''' Sets position and size in one step through Bounds. A Nothing text leaves the control's Text
    ''' as it is, whereas "" clears it.
    ''' </summary>
    Private Shared Sub Place(ByVal control As Control, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal text As String)
        control.Bounds = New Rectangle(x, y, width, height)
        If text IsNot Nothing Then control.Text = text
    End Sub

    ''' <summary>
    ''' Attaches the handlers to the controls InitializeComponent made; the constructor calls it.
    ''' </summary>
    Private Sub WireEvents()
        ' Form-level handlers are attached first, then the two combos (key release and selection
        ' change for each), then the grid, then every menu item.
        AddHandler Me.Load, AddressOf HandleFormLoad
        AddHandler Me.Activated, AddressOf HandleActivate
        AddHandler Me.KeyDown, AddressOf HandleKeyDown
        AddHandler Me.KeyUp, AddressOf HandleKeyUp
        AddHandler cboSelectSubject.KeyUp, AddressOf HandleEnterKey
        AddHandler cboSelectSubject.SelectedIndexChanged, AddressOf HandleSubjectChanged
        AddHandler cboSelectLesson.KeyUp, AddressOf HandleEnterPressed
        AddHandler cboSelectLesson.SelectedIndexChanged, AddressOf HandleLessonChanged
        ' Grid clicks go to OnSelectionChanged and grid key presses to HandleGridKeyDown. Both
        ' separators at the end get HandleNoOp.
        AddHandler dgCards.Click, AddressOf OnSelectionChanged
        AddHandler dgCards.KeyDown, AddressOf HandleGridKeyDown
        AddHandler miCancel.Click, AddressOf HandleCancel
        AddHandler miEditCard.Click, AddressOf UpdateRows
        AddHandler miSelectAll.Click, AddressOf HandleSelectAll
        AddHandler miUnselect.Click, AddressOf ClearSelection
        AddHandler miDeleteCards.Click, AddressOf HandleDeleteCards
        AddHandler miAddReverseCard.Click, AddressOf HandleAddReverseCards
        AddHandler miActivateCards.Click, AddressOf HandleActivateCards
        AddHandler miLevel0.Click, AddressOf HandleMoveToLevel0
        AddHandler miLevel1.Click, AddressOf HandleMoveToLevel1
        AddHandler miLevel2.Click, AddressOf HandleMoveToLevel2
        AddHandler miLevel3.Click, AddressOf HandleMoveToLevel3
        AddHandler miLevel4.Click, AddressOf HandleMoveToLevel4
        AddHandler miLevel5.Click, AddressOf HandleMoveToLevel5
        AddHandler MenuItem1.Click, AddressOf HandleNoOp
        AddHandler MenuItem2.Click, AddressOf HandleNoOp
    End Sub

    ' designer fields: InitializeComponent setters and the controls the call sites work on
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetHeaderLabel(form As Object, value As Object)
        ' Each setter below casts the form argument to CardBrowser and stores the value, cast to
        ' the field's control type, in one designer field. A wrong type in either argument throws
        ' InvalidCastException. Nothing passes through DirectCast and clears the field.
        DirectCast(form, CardBrowser).Label2 = DirectCast(value, System.Windows.Forms.Label)
    End Sub

    ''' <summary>
    ''' NoInlining is set on every helper, so the JIT keeps each one as its own call rather than
    ''' inlining it into the caller.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLessonSelector(form As Object, value As Object)
        DirectCast(form, CardBrowser).cboSelectLesson = DirectCast(value, System.Windows.Forms.ComboBox)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetSubjectSelector(form As Object, value As Object)
        DirectCast(form, CardBrowser).cboSelectSubject = DirectCast(value, System.Windows.Forms.ComboBox)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLessonDescriptionLabel(form As Object, value As Object)
        DirectCast(form, CardBrowser).lblDescLesson = DirectCast(value, System.Windows.Forms.Label)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetSubjectDescriptionLabel(form As Object, value As Object)
        DirectCast(form, CardBrowser).lblDescSubject = DirectCast(value, System.Windows.Forms.Label)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetCardsGrid(form As Object, value As Object)
        DirectCast(form, CardBrowser).dgCards = DirectCast(value, System.Windows.Forms.DataGrid)
    End Sub

    ''' <summary>
    ''' SetMenuBar and SetMainMenu both write MainMenu1. HandleCancel uses SetMainMenu with Nothing
    ''' to drop the field.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetMenuBar(form As Object, value As Object)
        DirectCast(form, CardBrowser).MainMenu1 = DirectCast(value, System.Windows.Forms.MainMenu)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetMainMenu(form As Object, value As Object)
        DirectCast(form, CardBrowser).MainMenu1 = DirectCast(value, System.Windows.Forms.MainMenu)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetCancelMenuItem(form As Object, value As Object)
        DirectCast(form, CardBrowser).miCancel = DirectCast(value, System.Windows.Forms.MenuItem)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetEditMenuItem(form As Object, value As Object)
        DirectCast(form, CardBrowser).miEdit = DirectCast(value, System.Windows.Forms.MenuItem)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetMoveMenuItem(form As Object, value As Object)
        DirectCast(form, CardBrowser).miMove = DirectCast(value, System.Windows.Forms.MenuItem)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLevel0MenuItem(form As Object, value As Object)
        DirectCast(form, CardBrowser).miLevel0 = DirectCast(value, System.Windows.Forms.MenuItem)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLevel1MenuItem(form As Object, value As Object)
        DirectCast(form, CardBrowser).miLevel1 = DirectCast(value, System.Windows.Forms.MenuItem)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLevel2MenuItem(form As Object, value As Object)
        DirectCast(form, CardBrowser).miLevel2 = DirectCast(value, System.Windows.Forms.MenuItem)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLevel3MenuItem(form As Object, value As Object)
        DirectCast(form, CardBrowser).miLevel3 = DirectCast(value, System.Windows.Forms.MenuItem)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLevel4MenuItem(form As Object, value As Object)
        DirectCast(form, CardBrowser).miLevel4 = DirectCast(value, System.Windows.Forms.MenuItem)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLevel5MenuItem(form As Object, value As Object)
        DirectCast(form, CardBrowser).miLevel5 = DirectCast(value, System.Windows.Forms.MenuItem)
    End Sub

    ''' <summary>
    ''' SetLessonsMenuItem writes MenuItem2, which ApplyLayout turns into a separator.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetLessonsMenuItem(form As Object, value As Object)
        DirectCast(form, CardBrowser).MenuItem2 = DirectCast(value, System.Windows.Forms.MenuItem)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetActivateCardsMenuItem(form As Object, value As Object)
        DirectCast(form, CardBrowser).miActivateCards = DirectCast(value, System.Windows.Forms.MenuItem)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetAddReverseCardMenuItem(form As Object, value As Object)
        DirectCast(form, CardBrowser).miAddReverseCard = DirectCast(value, System.Windows.Forms.MenuItem)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetSelectAllMenuItem(form As Object, value As Object)
        DirectCast(form, CardBrowser).miSelectAll = DirectCast(value, System.Windows.Forms.MenuItem)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetUnselectMenuItem(form As Object, value As Object)
        DirectCast(form, CardBrowser).miUnselect = DirectCast(value, System.Windows.Forms.MenuItem)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetEditCardMenuItem(form As Object, value As Object)
        DirectCast(form, CardBrowser).miEditCard = DirectCast(value, System.Windows.Forms.MenuItem)
    End Sub

    ''' <summary>
    ''' SetCardsMenuItem writes MenuItem1, the other separator.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetCardsMenuItem(form As Object, value As Object)
        DirectCast(form, CardBrowser).MenuItem1 = DirectCast(value, System.Windows.Forms.MenuItem)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetDeleteCardsMenuItem(form As Object, value As Object)
        DirectCast(form, CardBrowser).miDeleteCards = DirectCast(value, System.Windows.Forms.MenuItem)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetCardCountLabel(form As Object, value As Object)
        DirectCast(form, CardBrowser).lblNumOfCards = DirectCast(value, System.Windows.Forms.Label)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetSelectedCardCountLabel(form As Object, value As Object)
        DirectCast(form, CardBrowser).lblNumOfSelectedCards = DirectCast(value, System.Windows.Forms.Label)
    End Sub

    ''' <summary>
    ''' The getters below return designer fields. Several return the same control under different
    ''' names and return types. The Object-typed ones are passed on to the Object-typed helpers
    ''' further down.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetHeaderLabel(form As Object) As System.Windows.Forms.Label
        Return DirectCast(form, CardBrowser).Label2
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLessonSelector(form As Object) As System.Windows.Forms.ComboBox
        Return DirectCast(form, CardBrowser).cboSelectLesson
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSubjectSelector(form As Object) As System.Windows.Forms.ComboBox
        Return DirectCast(form, CardBrowser).cboSelectSubject
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLessonDescriptionLabel(form As Object) As System.Windows.Forms.Label
        Return DirectCast(form, CardBrowser).lblDescLesson
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSubjectDescriptionLabel(form As Object) As System.Windows.Forms.Label
        Return DirectCast(form, CardBrowser).lblDescSubject
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCardsGrid(form As Object) As System.Windows.Forms.DataGrid
        Return DirectCast(form, CardBrowser).dgCards
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetMenuBar(form As Object) As System.Windows.Forms.MainMenu
        Return DirectCast(form, CardBrowser).MainMenu1
    End Function

    ''' <summary>
    ''' Typed Object, so HandleCancel can pass the result straight to GetMenuItems2.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetMainMenu(form As Object) As Object
        Return DirectCast(form, CardBrowser).MainMenu1
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCancelMenuItem(form As Object) As System.Windows.Forms.MenuItem
        Return DirectCast(form, CardBrowser).miCancel
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetEditMenuItem(form As Object) As System.Windows.Forms.MenuItem
        Return DirectCast(form, CardBrowser).miEdit
    End Function

    ''' <summary>
    ''' GetEditMenuItem2 and GetMoveMenuItem2 feed SetEditMenuEnabled in LoadTable.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetEditMenuItem2(form As Object) As Object
        Return DirectCast(form, CardBrowser).miEdit
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetEditMenuItemB(form As Object) As Object
        Return DirectCast(form, CardBrowser).miEdit
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetMoveMenuItem(form As Object) As System.Windows.Forms.MenuItem
        Return DirectCast(form, CardBrowser).miMove
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetMoveMenuItem2(form As Object) As Object
        Return DirectCast(form, CardBrowser).miMove
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetMoveMenuItemB(form As Object) As Object
        Return DirectCast(form, CardBrowser).miMove
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLevel0MenuItem(form As Object) As System.Windows.Forms.MenuItem
        Return DirectCast(form, CardBrowser).miLevel0
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLevel1MenuItem(form As Object) As System.Windows.Forms.MenuItem
        Return DirectCast(form, CardBrowser).miLevel1
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLevel2MenuItem(form As Object) As System.Windows.Forms.MenuItem
        Return DirectCast(form, CardBrowser).miLevel2
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLevel3MenuItem(form As Object) As System.Windows.Forms.MenuItem
        Return DirectCast(form, CardBrowser).miLevel3
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLevel4MenuItem(form As Object) As System.Windows.Forms.MenuItem
        Return DirectCast(form, CardBrowser).miLevel4
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLevel5MenuItem(form As Object) As System.Windows.Forms.MenuItem
        Return DirectCast(form, CardBrowser).miLevel5
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLessonsMenuItem(form As Object) As System.Windows.Forms.MenuItem
        Return DirectCast(form, CardBrowser).MenuItem2
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetActivateCardsMenuItem(form As Object) As System.Windows.Forms.MenuItem
        Return DirectCast(form, CardBrowser).miActivateCards
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetAddReverseCardMenuItem(form As Object) As System.Windows.Forms.MenuItem
        Return DirectCast(form, CardBrowser).miAddReverseCard
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSelectAllMenuItem(form As Object) As System.Windows.Forms.MenuItem
        Return DirectCast(form, CardBrowser).miSelectAll
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetUnselectMenuItem(form As Object) As System.Windows.Forms.MenuItem
        Return DirectCast(form, CardBrowser).miUnselect
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetEditCardMenuItem(form As Object) As System.Windows.Forms.MenuItem
        Return DirectCast(form, CardBrowser).miEditCard
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCardsMenuItem(form As Object) As System.Windows.Forms.MenuItem
        Return DirectCast(form, CardBrowser).MenuItem1
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetDeleteCardsMenuItem(form As Object) As System.Windows.Forms.MenuItem
        Return DirectCast(form, CardBrowser).miDeleteCards
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCardCountLabel(form As Object) As System.Windows.Forms.Label
        Return DirectCast(form, CardBrowser).lblNumOfCards
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCardCountLabel2(form As Object) As Object
        Return DirectCast(form, CardBrowser).lblNumOfCards
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSelectedCardCountLabel(form As Object) As System.Windows.Forms.Label
        Return DirectCast(form, CardBrowser).lblNumOfSelectedCards
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSelectedCountLabel(form As Object) As Object
        Return DirectCast(form, CardBrowser).lblNumOfSelectedCards
    End Function

    ''' <summary>
    ''' Every grid getter from here through GetCardsGridCopy returns dgCards.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCardGrid(form As Object) As Object
        Return DirectCast(form, CardBrowser).dgCards
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCardGridB(form As Object) As Object
        Return DirectCast(form, CardBrowser).dgCards
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCardGridC(form As Object) As Object
        Return DirectCast(form, CardBrowser).dgCards
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCardsGrid2(form As Object) As Object
        Return DirectCast(form, CardBrowser).dgCards
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCardsGridB(form As Object) As Object
        Return DirectCast(form, CardBrowser).dgCards
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCardsGridC(form As Object) As Object
        Return DirectCast(form, CardBrowser).dgCards
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCardsGridD(form As Object) As Object
        Return DirectCast(form, CardBrowser).dgCards
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCardsGridE(form As Object) As Object
        Return DirectCast(form, CardBrowser).dgCards
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCardsGridCopy(form As Object) As Object
        Return DirectCast(form, CardBrowser).dgCards
    End Function

    ''' <summary>
    ''' The GetSubjectComboBox getters return cboSelectSubject, and the GetLessonComboBox getters
    ''' return cboSelectLesson. The Object-typed ones feed the combo helpers further down.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSubjectComboBox(form As Object) As System.Windows.Forms.ComboBox
        Return DirectCast(form, CardBrowser).cboSelectSubject
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSubjectComboBox2(form As Object) As Object
        Return DirectCast(form, CardBrowser).cboSelectSubject
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSubjectComboBoxB(form As Object) As Object
        Return DirectCast(form, CardBrowser).cboSelectSubject
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSubjectComboBoxB2(form As Object) As Object
        Return DirectCast(form, CardBrowser).cboSelectSubject
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSubjectComboBoxC(form As Object) As Object
        Return DirectCast(form, CardBrowser).cboSelectSubject
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLessonComboBox(form As Object) As System.Windows.Forms.ComboBox
        Return DirectCast(form, CardBrowser).cboSelectLesson
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLessonComboBox2(form As Object) As Object
        Return DirectCast(form, CardBrowser).cboSelectLesson
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLessonComboBoxB(form As Object) As Object
        Return DirectCast(form, CardBrowser).cboSelectLesson
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLessonComboBoxB2(form As Object) As Object
        Return DirectCast(form, CardBrowser).cboSelectLesson
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetLessonComboBoxC(form As Object) As Object
        Return DirectCast(form, CardBrowser).cboSelectLesson
    End Function

    ' the form's own steps
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub InvokeFormActionA(form As Object)
        ' Each InvokeFormAction helper runs one instance method of the form. A runs
        ' CreateHardwareButtons; B and C both run ResizeColumns.
        DirectCast(form, CardBrowser).CreateHardwareButtons()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub InvokeFormActionB(form As Object)
        DirectCast(form, CardBrowser).ResizeColumns()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub InvokeFormActionC(form As Object)
        DirectCast(form, CardBrowser).ResizeColumns()
    End Sub

    ''' <summary>
    ''' E loads lessons and F loads the card table; G and J both reset the selection.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub InvokeFormActionE(form As Object)
        DirectCast(form, CardBrowser).LoadLessons()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub InvokeFormActionF(form As Object)
        DirectCast(form, CardBrowser).LoadTable()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub InvokeFormActionG(form As Object)
        DirectCast(form, CardBrowser).ResetSelection()
    End Sub

    ''' <summary>
    ''' H runs UpdateButtons; UpdateRows calls it after every edit attempt.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub InvokeFormActionH(form As Object)
        DirectCast(form, CardBrowser).UpdateButtons()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub InvokeFormActionI(form As Object)
        DirectCast(form, CardBrowser).SelectAllRows()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub InvokeFormActionJ(form As Object)
        DirectCast(form, CardBrowser).ResetSelection()
    End Sub

    ''' <summary>
    ''' K, L and M are the delete, reverse-card and activate steps, which their menu handlers wrap
    ''' in try blocks.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub InvokeFormActionK(form As Object)
        DirectCast(form, CardBrowser).DeleteSelected()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub InvokeFormActionL(form As Object)
        DirectCast(form, CardBrowser).AddReverseCards()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub InvokeFormActionM(form As Object)
        DirectCast(form, CardBrowser).ActivateCards()
    End Sub

    ''' <summary>
    ''' N fills the subject combo; LoadSubjects calls it after reading _subjects.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub InvokeFormActionN(form As Object)
        DirectCast(form, CardBrowser).ShowSubjects()
    End Sub

    ''' <summary>
    ''' All six index helpers pass their level argument unchanged to MoveSelectedToLevel. The level
    ''' comes from the caller, not from the helper's letter.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub InvokeFormIndexA(form As Object, level As Integer)
        DirectCast(form, CardBrowser).MoveSelectedToLevel(level)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub InvokeFormIndexB(form As Object, level As Integer)
        DirectCast(form, CardBrowser).MoveSelectedToLevel(level)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub InvokeFormIndexC(form As Object, level As Integer)
        DirectCast(form, CardBrowser).MoveSelectedToLevel(level)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub InvokeFormIndexD(form As Object, level As Integer)
        DirectCast(form, CardBrowser).MoveSelectedToLevel(level)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub InvokeFormIndexE(form As Object, level As Integer)
        DirectCast(form, CardBrowser).MoveSelectedToLevel(level)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub InvokeFormIndexF(form As Object, level As Integer)
        DirectCast(form, CardBrowser).MoveSelectedToLevel(level)
    End Sub

    ''' <summary>
    ''' RunFormSetup starts LoadSubjects, where the subject combo is first filled.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub RunFormSetup(form As Object)
        DirectCast(form, CardBrowser).LoadSubjects()
    End Sub

    ''' <summary>
    ''' RebuildCardList runs ConfigureGridColumns, which LoadTable calls after binding a new table.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub RebuildCardList(form As Object)
        DirectCast(form, CardBrowser).ConfigureGridColumns()
    End Sub

    ''' <summary>
    ''' Both RefreshCardsForm helpers reload the lesson table. DeleteSelected uses the first one
    ''' after a delete.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub RefreshCardsForm(form As Object)
        DirectCast(form, CardBrowser).LoadTable()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub RefreshCardsFormB(form As Object)
        DirectCast(form, CardBrowser).LoadTable()
    End Sub

    ''' <summary>
    ''' RefreshGridForm and RunRefreshAction both run UpdateButtons.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub RefreshGridForm(form As Object)
        DirectCast(form, CardBrowser).UpdateButtons()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub RunRefreshAction(form As Object)
        DirectCast(form, CardBrowser).UpdateButtons()
    End Sub

    ''' <summary>
    ''' The three SetCardsState helpers pass the busy flag on to RefreshLayout. Callers pair a True
    ''' with a later False around store work.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetCardsState(form As Object, busy As Boolean)
        DirectCast(form, CardBrowser).RefreshLayout(busy)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetCardsStateB(form As Object, busy As Boolean)
        DirectCast(form, CardBrowser).RefreshLayout(busy)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetCardsStateC(form As Object, busy As Boolean)
        DirectCast(form, CardBrowser).RefreshLayout(busy)
    End Sub

    ''' <summary>
    ''' HandleFormEvent and HandleKeyEvent call the cancel and edit handlers from outside the form.
    ''' The event argument must be EventArgs or a type derived from it, or the cast throws.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub HandleFormEvent(form As Object, sender As Object, e As Object)
        DirectCast(form, CardBrowser).HandleCancel(sender, DirectCast(e, EventArgs))
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub HandleKeyEvent(form As Object, sender As Object, e As Object)
        DirectCast(form, CardBrowser).UpdateRows(sender, DirectCast(e, EventArgs))
    End Sub

    ''' <summary>
    ''' Returns the LogLevel from CreateEditor; UpdateRows treats LogLevel.None as nothing to apply.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetFormStateObject(form As Object) As Global.Logging.LogLevel
        Return DirectCast(form, CardBrowser).CreateEditor()
    End Function

    ''' <summary>
    ''' Closes through the base Form.Close, so the argument may be any Form.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub CloseForm(form As Object)
        DirectCast(form, System.Windows.Forms.Form).Close()
    End Sub

    ''' <summary>
    ''' Assigns Form.Menu; passing Nothing removes the menu bar from the form.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetFormMenu(form As Object, menu As Object)
        DirectCast(form, System.Windows.Forms.Form).Menu = DirectCast(menu, System.Windows.Forms.MainMenu)
    End Sub

    ''' <summary>
    ''' Works on any Menu, whether a MainMenu or a MenuItem, and returns its MenuItems collection as
    ''' Object.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetMenuItems2(menu As Object) As Object
        Return DirectCast(menu, System.Windows.Forms.Menu).MenuItems
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ClearMenuItems(items As Object)
        DirectCast(items, System.Windows.Forms.Menu.MenuItemCollection).Clear()
    End Sub

    ''' <summary>
    ''' SetEditMenuEnabled and its B twin set MenuItem.Enabled on whatever item they receive, not
    ''' only miEdit.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetEditMenuEnabled(item As Object, enabled As Boolean)
        DirectCast(item, System.Windows.Forms.MenuItem).Enabled = enabled
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetEditMenuEnabledB(item As Object, enabled As Boolean)
        DirectCast(item, System.Windows.Forms.MenuItem).Enabled = enabled
    End Sub

    ' the data store
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ApplyRecordA(data As Object, subject As Object)
        ' ApplyRecordA and AttachCardItem both call SetCurrentGroup on the DataOperations store.
        ' HandleCancel passes Nothing; LoadLessons passes a Subject from _subjects.
        DirectCast(data, Global.Interop.DataOperations).SetCurrentGroup(DirectCast(subject, Global.Queries.Subject))
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ApplyRecordB(data As Object, lesson As Object)
        ' Sets the store's current lesson binding; the argument must be an AppOptions or Nothing.
        DirectCast(data, Global.Interop.DataOperations).SetCurrentBinding(DirectCast(lesson, Global.App.Settings.AppOptions))
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub AttachCardItem(data As Object, subject As Object)
        DirectCast(data, Global.Interop.DataOperations).SetCurrentGroup(DirectCast(subject, Global.Queries.Subject))
    End Sub

    ''' <summary>
    ''' GetRecordObject and GetRecordObjectB read back the group and binding that LoadSubjects
    ''' restores into the combos.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetRecordObject(data As Object) As Object
        Return DirectCast(data, Global.Interop.DataOperations).GetCurrentGroup()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetRecordObjectB(data As Object) As Object
        Return DirectCast(data, Global.Interop.DataOperations).GetCurrentBinding()
    End Function

    ''' <summary>
    ''' GetRecordIntA and GetRecordIntB both return GetSelectedIndex; LoadSubjects tests whether it
    ''' is above -1.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetRecordIntA(data As Object) As Integer
        Return DirectCast(data, Global.Interop.DataOperations).GetSelectedIndex()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetRecordIntB(data As Object) As Integer
        Return DirectCast(data, Global.Interop.DataOperations).GetSelectedIndex()
    End Function

    ''' <summary>
    ''' True when the selected index is above -1; for example, 0 gives True and -1 gives False.
    ''' LoadLessons picks the first lesson only when this is False.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function HasNextCard(data As Object) As Boolean
        Return DirectCast(data, Global.Interop.DataOperations).GetSelectedIndex() > -1
    End Function

    ''' <summary>
    ''' Both helpers store a card id taken from grid column 0 as the store's selected index.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ApplyRecordIndex(data As Object, cardId As Integer)
        DirectCast(data, Global.Interop.DataOperations).SetSelectedIndex(cardId)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetCardIndex(data As Object, cardId As Integer)
        DirectCast(data, Global.Interop.DataOperations).SetSelectedIndex(cardId)
    End Sub

    ''' <summary>
    ''' Returns the store's current card; UpdateRows casts it to Card.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetRecordValue(data As Object) As Object
        Return DirectCast(data, Global.Interop.DataOperations).GetCurrentCard()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetAllCards(data As Object) As Object
        Return DirectCast(data, Global.Interop.DataOperations).GetCurrentItem()
    End Function

    ''' <summary>
    ''' In LoadTable, lessonId is the lesson's Timeout value, and the result is cast to DataTable
    ''' there.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCardItemAt(data As Object, lessonId As Integer) As Object
        Return DirectCast(data, Global.Interop.DataOperations).GetLessonCards(lessonId)
    End Function

    ''' <summary>
    ''' Returns the result of RemoveCards, which DeleteSelected compares with the number of ids it
    ''' sent.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function CountCardsByIds(data As Object, ids As Long()) As Integer
        Return DirectCast(data, Global.Interop.DataOperations).RemoveCards(ids)
    End Function

    ''' <summary>
    ''' Passes the ids, their levels and a target level to FindCardIndex and returns its Integer.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function CountCardsByIdsAndFlags(data As Object, ids As Long(), levels As Integer(), level As Integer) As Integer
        Return DirectCast(data, Global.Interop.DataOperations).FindCardIndex(ids, levels, level)
    End Function

    ''' <summary>
    ''' Subject captions fill the subject combo and restore its text. Lesson labels from GetLabel do
    ''' the same for the lesson combo.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetEqValue(subject As Object) As Object
        Return DirectCast(subject, Global.Queries.Subject).Caption
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetEqValueB(subject As Object) As Object
        Return DirectCast(subject, Global.Queries.Subject).Caption
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetEcValue(lesson As Object) As Object
        Return DirectCast(lesson, Global.App.Settings.AppOptions).GetLabel()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetProviderItems(lesson As Object) As Object
        Return DirectCast(lesson, Global.App.Settings.AppOptions).GetLabel()
    End Function

    ' texts
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetDefaultSourceA() As Object
        ' A to D supply the load-error texts for subjects, lessons and cards, plus the card-count
        ' format.
        Return Global.App.Resources.Strings2.SubjectLoadErrorText()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetDefaultSourceB() As Object
        Return Global.App.Resources.Strings2.LessonsLoadErrorText()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetDefaultSourceC() As Object
        Return Global.App.Resources.Strings2.CardsLoadErrorText()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetDefaultSourceD() As Object
        Return Global.App.Resources.Strings2.CardCountText()
    End Function

    ''' <summary>
    ''' The remaining getters fetch captions and messages, and some share a resource. For example, L
    ''' and O both return EditCardCaption, E and P LessonCaption, and S and U MoveCardsCaption.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSourceE() As Object
        Return Global.App.Resources.Strings2.LessonCaption()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSourceF() As Object
        Return Global.App.Resources.Strings2.CardCaption()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSourceG() As Object
        Return Global.App.Resources.Strings2.DeleteCardsQuestionText()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSourceH() As Object
        Return Global.App.Resources.Strings2.DeleteCardsCaption()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSourceI() As Object
        ' DeleteSelected shows this text when the column 4 rule kept some selected cards from
        ' being deleted.
        Return Global.App.Resources.Strings2.PublisherCardsKeptText()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSourceJ() As Object
        ' FormatTextB fills this with the removed count as {0} and the requested count as {1}.
        Return Global.App.Resources.Strings2.CardsDeletedCountText()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSourceK() As Object
        Return Global.App.Resources.Strings2.SelectOneCardText()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSourceL() As Object
        Return Global.App.Resources.Strings2.EditCardCaption()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSourceM() As Object
        Return Global.App.Resources.Strings2.SelectOnlyOneCardText()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSourceN() As Object
        Return Global.App.Resources.Strings2.PublisherCardNotEditableText()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSourceO() As Object
        Return Global.App.Resources.Strings2.EditCardCaption()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSourceP() As Object
        Return Global.App.Resources.Strings2.LessonCaption()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSourceQ() As Object
        Return Global.App.Resources.Strings2.CardCaption()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSourceR() As Object
        Return Global.App.Resources.Strings2.LevelNotAllowedText()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSourceS() As Object
        Return Global.App.Resources.Strings2.MoveCardsCaption()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSourceT() As Object
        Return Global.App.Resources.Strings2.MoveCardsQuestionText()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSourceU() As Object
        Return Global.App.Resources.Strings2.MoveCardsCaption()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSourceV() As Object
        Return Global.App.Resources.Strings2.CardsNotMovedText()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetSourceW() As Object
        Return Global.App.Resources.Strings2.SelectedCardsText()
    End Function

    ''' <summary>
    ''' Calls String.Format with the resource text as the format. A format that refers to more
    ''' placeholders than there are arguments throws FormatException, and a format that is not a
    ''' String throws InvalidCastException.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function FormatText(format As Object, arg As Object) As Object
        Return String.Format(DirectCast(format, String), arg)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function FormatTextB(format As Object, firstArg As Object, secondArg As Object) As Object
        Return String.Format(DirectCast(format, String), firstArg, secondArg)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function FormatTextC(format As Object, arg As Object) As Object
        Return String.Format(DirectCast(format, String), arg)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function FormatTextD(format As Object, arg As Object) As Object
        Return String.Format(DirectCast(format, String), arg)
    End Function

    ''' <summary>
    ''' Both helpers show MessageDialogs.ShowWarning and return its DialogResult; DeleteSelected
    ''' ignores the result.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ShowConfirmDialog(message As Object, caption As Object) As System.Windows.Forms.DialogResult
        Return Global.Common.MessageDialogs.ShowWarning(DirectCast(message, String), DirectCast(caption, String))
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ShowConfirmDialogB(message As Object, caption As Object) As System.Windows.Forms.DialogResult
        Return Global.Common.MessageDialogs.ShowWarning(DirectCast(message, String), DirectCast(caption, String))
    End Function

    ''' <summary>
    ''' Plain MessageBox.Show with a message only. LoadSubjects uses it with the text from
    ''' GetExceptionMessage.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ShowMessageBox(message As Object) As System.Windows.Forms.DialogResult
        Return System.Windows.Forms.MessageBox.Show(DirectCast(message, String))
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetExceptionMessage(ex As Object) As Object
        Return DirectCast(ex, Exception).Message
    End Function

    ' error reporting
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ReportError(form As Object, ex As Object, message As Object)
        ' Every reporting helper calls ErrorReporter.LogError. The overload taking a form and a
        ' message is used for load failures, with a context text from the resources.
        Global.ErrorHandling2.ErrorReporter.LogError(form, DirectCast(ex, Exception), DirectCast(message, String))
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ReportErrorB(form As Object, ex As Object, message As Object)
        Global.ErrorHandling2.ErrorReporter.LogError(form, DirectCast(ex, Exception), DirectCast(message, String))
    End Sub

    ''' <summary>
    ''' On OperationException paths, Nothing is passed as the message and True as showMessage.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ReportErrorWithFlag(form As Object, ex As Object, message As Object, showMessage As Boolean)
        Global.ErrorHandling2.ErrorReporter.LogError(form, DirectCast(ex, Exception), DirectCast(message, String), showMessage)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ReportErrorWithFlagB(form As Object, ex As Object, message As Object, showMessage As Boolean)
        Global.ErrorHandling2.ErrorReporter.LogError(form, DirectCast(ex, Exception), DirectCast(message, String), showMessage)
    End Sub

    ''' <summary>
    ''' ReportException1 to 5 and both NotifyExceptionFlag helpers are identical, and every call
    ''' site in the class passes True.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ReportException1(ex As Object, showMessage As Boolean)
        Global.ErrorHandling2.ErrorReporter.LogError(DirectCast(ex, Exception), showMessage)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ReportException2(ex As Object, showMessage As Boolean)
        Global.ErrorHandling2.ErrorReporter.LogError(DirectCast(ex, Exception), showMessage)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ReportException3(ex As Object, showMessage As Boolean)
        Global.ErrorHandling2.ErrorReporter.LogError(DirectCast(ex, Exception), showMessage)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ReportException4(ex As Object, showMessage As Boolean)
        Global.ErrorHandling2.ErrorReporter.LogError(DirectCast(ex, Exception), showMessage)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ReportException5(ex As Object, showMessage As Boolean)
        Global.ErrorHandling2.ErrorReporter.LogError(DirectCast(ex, Exception), showMessage)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub NotifyExceptionFlag(ex As Object, showMessage As Boolean)
        Global.ErrorHandling2.ErrorReporter.LogError(DirectCast(ex, Exception), showMessage)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub NotifyExceptionFlagB(ex As Object, showMessage As Boolean)
        Global.ErrorHandling2.ErrorReporter.LogError(DirectCast(ex, Exception), showMessage)
    End Sub

    ' colours, cursor, keys
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetControlLightColor() As System.Drawing.Color
        ' ControlLight comes from the system colour scheme, whereas GetDefaultBackColor reads
        ' ErrorReporter.CurrentColor.
        Return System.Drawing.SystemColors.ControlLight
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetDefaultBackColor() As System.Drawing.Color
        Return Global.ErrorHandling2.ErrorReporter.CurrentColor
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetWaitCursor() As Object
        ' Returns the cursors as Object; SetCursor casts one back to Cursor and assigns it to
        ' Cursor.Current.
        Return System.Windows.Forms.Cursors.WaitCursor
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetDefaultCursor() As Object
        Return System.Windows.Forms.Cursors.Default
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetCursor(cursor As Object)
        System.Windows.Forms.Cursor.Current = DirectCast(cursor, System.Windows.Forms.Cursor)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ShowCursor()
        System.Windows.Forms.Cursor.Show()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub HideCursor()
        System.Windows.Forms.Cursor.Hide()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetIntValueA() As Integer
        ' A and C both return ProductConfig.GetMajorVersion; B and D return GetMinorVersion.
        Return Global.Licensing.ProductConfig.GetMajorVersion()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetIntValueB() As Integer
        Return Global.Licensing.ProductConfig.GetMinorVersion()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetIntValueC() As Integer
        Return Global.Licensing.ProductConfig.GetMajorVersion()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetIntValueD() As Integer
        Return Global.Licensing.ProductConfig.GetMinorVersion()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetKeyCode(e As Object) As System.Windows.Forms.Keys
        ' Works only for key events; passing plain EventArgs throws InvalidCastException.
        Return DirectCast(e, System.Windows.Forms.KeyEventArgs).KeyCode
    End Function

    ' controls
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function FocusControl2(control As Object) As Boolean
        ' Control.Focus returns whether focus was set, and every call site ignores that value.
        Return DirectCast(control, System.Windows.Forms.Control).Focus()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function FocusControlB2(control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focus()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function FocusControlC(control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focus()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function FocusControlD(control As Object) As Boolean
        Return DirectCast(control, System.Windows.Forms.Control).Focus()
    End Function

    ''' <summary>
    ''' Refresh invalidates the control and repaints it at once. DeleteSelected applies
    ''' RefreshControlC to the whole form.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub RefreshControl(control As Object)
        DirectCast(control, System.Windows.Forms.Control).Refresh()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub RefreshControl2(control As Object)
        DirectCast(control, System.Windows.Forms.Control).Refresh()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub RefreshControlB(control As Object)
        DirectCast(control, System.Windows.Forms.Control).Refresh()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub RefreshControlC(control As Object)
        DirectCast(control, System.Windows.Forms.Control).Refresh()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub RefreshControlD(control As Object)
        DirectCast(control, System.Windows.Forms.Control).Refresh()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetControlText2(control As Object, text As Object)
        ' The text must already be a String, as FormatText returns; any other type throws
        ' InvalidCastException.
        DirectCast(control, System.Windows.Forms.Control).Text = DirectCast(text, String)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetControlTextB(control As Object, text As Object)
        DirectCast(control, System.Windows.Forms.Control).Text = DirectCast(text, String)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetControlVisible(control As Object, visible As Boolean)
        DirectCast(control, System.Windows.Forms.Control).Visible = visible
    End Sub

    ''' <summary>
    ''' SuspendControlLayout2 holds layout logic until ResumeControlLayout is called on the same
    ''' control.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SuspendControlLayout2(control As Object)
        DirectCast(control, System.Windows.Forms.Control).SuspendLayout()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ResumeControlLayout(control As Object)
        DirectCast(control, System.Windows.Forms.Control).ResumeLayout()
    End Sub

    ''' <summary>
    ''' LoadSubjects reads the grid font's style through these helpers, so the replacement font
    ''' keeps the same style.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetGridFont(control As Object) As System.Drawing.Font
        Return DirectCast(control, System.Windows.Forms.Control).Font
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetGridFont(control As Object, font As System.Drawing.Font)
        DirectCast(control, System.Windows.Forms.Control).Font = font
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetFontStyle(font As Object) As System.Drawing.FontStyle
        Return DirectCast(font, System.Drawing.Font).Style
    End Function

    ' combo boxes
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetComboBoxItems(combo As Object) As Object
        ' All three Items getters return the ObjectCollection that the count, clear and add
        ' helpers below expect.
        Return DirectCast(combo, System.Windows.Forms.ComboBox).Items
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetComboBoxItemsB(combo As Object) As Object
        Return DirectCast(combo, System.Windows.Forms.ComboBox).Items
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetComboItems(combo As Object) As Object
        Return DirectCast(combo, System.Windows.Forms.ComboBox).Items
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetComboItemCount(items As Object) As Integer
        ' LoadSubjects and LoadLessons check this count before setting SelectedIndex to 0.
        Return DirectCast(items, System.Windows.Forms.ComboBox.ObjectCollection).Count
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetComboItemCount2(items As Object) As Integer
        Return DirectCast(items, System.Windows.Forms.ComboBox.ObjectCollection).Count
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ClearComboItems(items As Object)
        DirectCast(items, System.Windows.Forms.ComboBox.ObjectCollection).Clear()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ClearComboItems2(items As Object)
        DirectCast(items, System.Windows.Forms.ComboBox.ObjectCollection).Clear()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function AddComboItem(items As Object, item As Object) As Integer
        ' Add returns the new item's index, which the callers ignore.
        Return DirectCast(items, System.Windows.Forms.ComboBox.ObjectCollection).Add(item)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function AddComboItem2(items As Object, item As Object) As Integer
        Return DirectCast(items, System.Windows.Forms.ComboBox.ObjectCollection).Add(item)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetComboBoxText(combo As Object) As Object
        Return DirectCast(combo, System.Windows.Forms.ComboBox).Text
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetComboBoxTextB(combo As Object) As Object
        Return DirectCast(combo, System.Windows.Forms.ComboBox).Text
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetComboBoxText(combo As Object, text As Object)
        ' The value must be a String, or the cast throws InvalidCastException.
        DirectCast(combo, System.Windows.Forms.ComboBox).Text = DirectCast(text, String)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetComboSelectedIndex(combo As Object, index As Integer)
        ' Setting SelectedIndex raises SelectedIndexChanged, which WireEvents routes to
        ' HandleSubjectChanged or HandleLessonChanged. An index outside the item range throws
        ' ArgumentOutOfRangeException.
        DirectCast(combo, System.Windows.Forms.ComboBox).SelectedIndex = index
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetComboSelectedIndex2(combo As Object, index As Integer)
        DirectCast(combo, System.Windows.Forms.ComboBox).SelectedIndex = index
    End Sub

    ' the grid and its table
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetGridCell(grid As Object, row As Integer, column As Integer) As Object
        ' DataGrid.Item(row, column) returns the cell value. Callers read column 0 for the card id
        ' and column 4 for the edit and delete rule.
        Return DirectCast(grid, System.Windows.Forms.DataGrid).Item(row, column)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetGridCell2(grid As Object, row As Integer, column As Integer) As Object
        Return DirectCast(grid, System.Windows.Forms.DataGrid).Item(row, column)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetGridCellB(grid As Object, row As Integer, column As Integer) As Object
        Return DirectCast(grid, System.Windows.Forms.DataGrid).Item(row, column)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetGridCellC(grid As Object, row As Integer, column As Integer) As Object
        Return DirectCast(grid, System.Windows.Forms.DataGrid).Item(row, column)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SelectGridRow(grid As Object, row As Integer)
        ' Select adds a row to the grid's selection and UnSelect removes one. UpdateRows unselects
        ' row 0 before selecting the edited row.
        DirectCast(grid, System.Windows.Forms.DataGrid).Select(row)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SelectGridRowB(grid As Object, row As Integer)
        DirectCast(grid, System.Windows.Forms.DataGrid).Select(row)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub GridSelect(grid As Object, row As Integer)
        DirectCast(grid, System.Windows.Forms.DataGrid).Select(row)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub UnselectGridRow(grid As Object, row As Integer)
        DirectCast(grid, System.Windows.Forms.DataGrid).UnSelect(row)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub GridUnselect(grid As Object, row As Integer)
        DirectCast(grid, System.Windows.Forms.DataGrid).UnSelect(row)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCurrentRowIndex(grid As Object) As Integer
        ' CurrentRowIndex is the row holding the grid's current cell, which need not be among the
        ' selected rows.
        Return DirectCast(grid, System.Windows.Forms.DataGrid).CurrentRowIndex
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetGridRowIndex(grid As Object) As Integer
        Return DirectCast(grid, System.Windows.Forms.DataGrid).CurrentRowIndex
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetCurrentRowIndex(grid As Object, row As Integer)
        DirectCast(grid, System.Windows.Forms.DataGrid).CurrentRowIndex = row
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetGridDataSource(grid As Object, source As Object)
        ' Assigning a DataTable rebinds the grid; Nothing empties it, as LoadTable and LoadLessons
        ' do.
        DirectCast(grid, System.Windows.Forms.DataGrid).DataSource = source
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetGridDataSource2(grid As Object, source As Object)
        DirectCast(grid, System.Windows.Forms.DataGrid).DataSource = source
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetGridDataSourceB(grid As Object, source As Object)
        DirectCast(grid, System.Windows.Forms.DataGrid).DataSource = source
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetDataTableRows2(table As Object) As Object
        Return DirectCast(table, System.Data.DataTable).Rows
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetDataTableRowsB(table As Object) As System.Data.DataRowCollection
        ' Only this getter is typed as DataRowCollection, which the For Each loop in UpdateRows
        ' needs.
        Return DirectCast(table, System.Data.DataTable).Rows
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetDataTableRowsB2(table As Object) As Object
        Return DirectCast(table, System.Data.DataTable).Rows
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetDataTableRowsC(table As Object) As Object
        Return DirectCast(table, System.Data.DataTable).Rows
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetDataTableRowsD(table As Object) As Object
        Return DirectCast(table, System.Data.DataTable).Rows
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetDataTableRowsE(table As Object) As Object
        Return DirectCast(table, System.Data.DataTable).Rows
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetRowCount2(rows As Object) As Integer
        Return DirectCast(rows, System.Data.DataRowCollection).Count
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetRowCountB(rows As Object) As Integer
        Return DirectCast(rows, System.Data.DataRowCollection).Count
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetRowAt(rows As Object, index As Integer) As Object
        ' Gets a row by position; an index outside 0 to Count-1 throws IndexOutOfRangeException.
        Return DirectCast(rows, System.Data.DataRowCollection)(index)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetRowField(row As Object, columnName As Object) As Object
        ' Gets a column by name; an unknown name throws ArgumentException. The raw value is
        ' returned and may be DBNull.
        Return DirectCast(row, System.Data.DataRow)(DirectCast(columnName, String))
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SetRowField(row As Object, columnName As Object, value As Object)
        DirectCast(row, System.Data.DataRow)(DirectCast(columnName, String)) = value
    End Sub

    ' lists and values
    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetArrayListCount(list As Object) As Integer
        ' The list helpers are used on _cardIndexes, which holds grid row indexes as boxed
        ' Integers.
        Return DirectCast(list, ArrayList).Count
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetArrayListCountB(list As Object) As Integer
        Return DirectCast(list, ArrayList).Count
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetArrayListCountC(list As Object) As Integer
        Return DirectCast(list, ArrayList).Count
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetArrayListCountD(list As Object) As Integer
        Return DirectCast(list, ArrayList).Count
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ListCount(list As Object) As Integer
        Return DirectCast(list, ArrayList).Count
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetArrayListItemAt(list As Object, index As Integer) As Object
        Return DirectCast(list, ArrayList)(index)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ClearArrayList2(list As Object)
        DirectCast(list, ArrayList).Clear()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ClearArrayListB(list As Object)
        DirectCast(list, ArrayList).Clear()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ListClear(list As Object)
        DirectCast(list, ArrayList).Clear()
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function AddToArrayListB(list As Object, item As Object) As Integer
        Return DirectCast(list, ArrayList).Add(item)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ListAdd(list As Object, item As Object) As Integer
        Return DirectCast(list, ArrayList).Add(item)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ListContains(list As Object, item As Object) As Boolean
        ' Contains and Remove compare with Equals, so boxed Integers match by value. Remove drops
        ' only the first match.
        Return DirectCast(list, ArrayList).Contains(item)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ListRemove(list As Object, item As Object)
        DirectCast(list, ArrayList).Remove(item)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ToInt(value As Object) As Integer
        ' CInt follows VB rules: a Double rounds to the nearest even number, so 2.5 gives 2 and
        ' 3.5 gives 4, and a numeric string is parsed.
        Return CInt(value)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ToIntB(value As Object) As Integer
        Return CInt(value)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ConvertToInt(value As Object) As Integer
        Return CInt(value)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ParseIntegerText(text As Object) As Integer
        Return CInt(DirectCast(text, String))
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function ParseDoubleText(text As Object) As Double
        ' CDbl parses the id text, so "17" gives 17.0, which UpdateRows compares with
        ' Card.Position. The current culture decides the decimal separator.
        Return CDbl(DirectCast(text, String))
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function TrimText(text As Object) As Object
        ' A Nothing text throws NullReferenceException here and in the Length helpers.
        ' DeleteSelected and IsSelectionValid call ToString on the cell first, which gives "" for
        ' DBNull.
        Return DirectCast(text, String).Trim()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function TrimTextB(text As Object) As Object
        Return DirectCast(text, String).Trim()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetTextLength(text As Object) As Integer
        Return DirectCast(text, String).Length
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetTextLengthB(text As Object) As Integer
        Return DirectCast(text, String).Length
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetStringLengthB(text As Object) As Integer
        Return DirectCast(text, String).Length
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetStringLengthC(text As Object) As Integer
        Return DirectCast(text, String).Length
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function CompareStrings(left As Object, right As Object, textCompare As Boolean) As Integer
        ' Returns 0 when the strings are equal. textCompare False means a binary, case-sensitive
        ' comparison, and Nothing is treated as equal to "".
        Return Microsoft.VisualBasic.CompilerServices.Operators.CompareString(DirectCast(left, String), DirectCast(right, String), textCompare)
    End Function

End Class
End Namespace
