' Waits for another process, whose id arrives as the first command-line argument, to end, then
' either restarts an executable beside this one or installs downloaded files described by the
' second argument. Load reads the arguments and starts a one-shot 2-second timer. If the process
' is still alive when it fires, a 3-second timer closes or kills it and then does the same work on
' a later tick. DoUpdate swaps the files and returns a code that ShowMessage turns into launching
' a program or showing an error. While this runs, _lockEnd blocks the user from closing the form,
' and it is cleared before the form closes itself.
Imports System.IO

Public Class FormMain

  ''' <summary>
  ''' Kept as text and converted implicitly when passed to GetProcessById; a non-numeric id makes
  ''' that call throw, and the caller then treats the process as already gone.
  ''' </summary>
  Private _processId As String = ""
  ''' <summary>
  ''' Counts timWait ticks; the fifth tick ends the program, so at most four ticks try to stop the
  ''' process and install.
  ''' </summary>
  Private _counter As Integer = 0
  ''' <summary>
  ''' Either one of the two restart keywords or '#'-separated entries of ';'-separated fields that
  ''' DoUpdate parses.
  ''' </summary>
  Private _Contents As String = ""
  Private _lockEnd As Boolean = False

  Public Sub New()
    ' The culture and InitializeComponent are applied only when at least two arguments are
    ' present; de-DE stays the culture if reading the setting throws.
    If My.Application.CommandLineArgs.Count >= 2 Then
      Dim ln As String = "de-DE"

      Try
        ln = My.Settings.Language
      Catch ex As Exception

      End Try
      ' Set before InitializeComponent so that the form's localized resources load in the chosen
      ' culture.
      System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(ln)

      InitializeComponent()

      'Add any initialization after the InitializeComponent() call.

      Try
        Dim curLngTag As String = System.Threading.Thread.CurrentThread.CurrentUICulture.IetfLanguageTag
        Select Case curLngTag
          Case "en-GB"
          Case "en-US"
          Case "fr-FR"
          Case "es-ES"
          Case Else
        End Select
      Catch ex As Exception

      End Try
    End If

  End Sub


  Private Sub FormMain_FormClosing(sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    Try

      ' Only closing by the user is cancelled, so the form's own Close calls and Application.Exit
      ' still work while the lock is set.
      If e.CloseReason = CloseReason.UserClosing AndAlso _lockEnd Then
        e.Cancel = True
      End If

    Catch ex As Exception

    End Try

  End Sub

  Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    Try
      Me.Hide()

      ' Argument 0 is the process id, argument 1 is the contents, and an optional argument 2 sets
      ' USB_MODE; with fewer than two arguments the program ends at once.
      If My.Application.CommandLineArgs.Count >= 2 Then
        _processId = My.Application.CommandLineArgs(0)

        _Contents = My.Application.CommandLineArgs(1)
        If My.Application.CommandLineArgs.Count >= 3 Then
          Try
            GlobalData.USB_MODE = My.Application.CommandLineArgs(2)

          Catch ex As Exception

          End Try
        End If
        If _processId.Length > 0 Then
          Me.Show()

          _lockEnd = True

          ' The 2-second pause gives the calling process time to shut down by itself before it is
          ' checked.
          timStartPause.Interval = 2000
          timStartPause.Enabled = True
          timStartPause.Start()
        Else
          Me.Close()
          Application.Exit()
        End If
      Else
        Me.Close()
        Application.Exit()
      End If


    Catch ex As Exception
      ErrorLogg.Logg(ex)
      MessageBox.Show(My.Resources.ResLang.FehlerBeimAktualisieren + System.Environment.NewLine + ex.Message, My.Resources.ResLang.FehlerBeimInstallierenDesUpdates, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, System.Windows.Forms.MessageBoxDefaultButton.Button1)

      _lockEnd = False
      Me.Close()
      Application.Exit()
    End Try

  End Sub

  Private Sub timStartPause_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timStartPause.Tick

    Try
      timStartPause.Enabled = False
      timStartPause.Stop()

      ' With an empty contents string the tick does nothing, and the form stays open with the lock
      ' set.
      If _processId.Length > 0 AndAlso _Contents.Length > 0 Then
        Dim prozess As System.Diagnostics.Process = Nothing

        Try
          prozess = System.Diagnostics.Process.GetProcessById(_processId)
        Catch ex As Exception

        End Try

        ' A live process hands control to timWait; otherwise the work is done here without the
        ' 3-second wait.
        If prozess IsNot Nothing AndAlso Not prozess.HasExited Then
          timWait.Interval = 3000
          timWait.Enabled = True
          timWait.Start()
        Else
          ' Both restart keywords only relaunch through ShowMessage(1) and change the labels; any
          ' other text is treated as an update description.
          If _Contents = "RestartForLanguageChange" Then
            Me.ShowMessage(1)
            pgbWait.Visible = False
            Label1.Text = My.Resources.ResLang.EinstellungenUebernommen
            Label2.Text = My.Resources.ResLang.MemoStep6WirdNeuGestartet

          ElseIf _Contents = "Restart" Then
            Me.ShowMessage(1)
            pgbWait.Visible = False
            Label1.Text = My.Resources.ResLang.AenderungenUebernommen
            Label2.Text = My.Resources.ResLang.MemoStep6WirdNeuGestartet
          Else
            Me.ShowMessage(Me.DoUpdate)
          End If

          _lockEnd = False
          Me.Close()
          Application.Exit()
        End If
      End If

    Catch ex As Exception
      ErrorLogg.Logg(ex)
      MessageBox.Show(My.Resources.ResLang.FehlerBeimAktualisieren + System.Environment.NewLine + ex.Message, My.Resources.ResLang.FehlerBeimInstallierenDesUpdates, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, System.Windows.Forms.MessageBoxDefaultButton.Button1)
      _lockEnd = False
    End Try

  End Sub

  ''' <summary>
  ''' Clears the lock, then acts on a DoUpdate-style code: -3 shows an access error, 2 starts the
  ''' setup executable, and 1 starts the main executable. Codes 0 and -1 do nothing more.
  ''' </summary>
  Private Sub ShowMessage(ByVal value As Int32)

    _lockEnd = False

    Select Case value
      Case -3
        MessageBox.Show(My.Resources.ResLang.ZuGeringeBenutzerrechte, My.Resources.ResLang.FehlendeZugriffsrechte)
        Exit Select
      Case 2
        Try
          ' A missing executable is silently skipped, and a start failure is only logged.
          If IO.File.Exists(Application.StartupPath & "\SetupUMS6.exe") Then
            Diagnostics.Process.Start(Application.StartupPath & "\SetupUMS6.exe")
          End If
        Catch ex As Exception
          ErrorLogg.Logg(ex)
        End Try
        Exit Select
      Case 1
        Try
          If IO.File.Exists(Application.StartupPath & "\MemoStep6.exe") Then
            Diagnostics.Process.Start(Application.StartupPath & "\MemoStep6.exe")
          End If
        Catch ex As Exception
          ErrorLogg.Logg(ex)
        End Try
        Exit Select

    End Select

  End Sub

  Private Sub timWait_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timWait.Tick
    _counter += 1
    ' When the counter reaches 5, after about 15 seconds of 3-second ticks, the program exits
    ' without installing anything.
    If _counter >= 5 Then
      timWait.Enabled = False
      timWait.Stop()

      _lockEnd = False
      Me.Close()
      Application.Exit()
      Exit Sub
    End If

    Try
      If _processId.Length > 0 Then
        Dim prozess As System.Diagnostics.Process = Nothing

        Try
          prozess = System.Diagnostics.Process.GetProcessById(_processId)
        Catch ex As Exception

        End Try

        If prozess IsNot Nothing AndAlso Not prozess.HasExited Then
          ' Asks the process to close, then kills it. The handle is released, and the next tick
          ' sees the process gone and continues in the Else branch.
          prozess.CloseMainWindow()
          Try
            prozess.Kill()
          Catch ex As InvalidOperationException
            ' The close request has already ended it.
          End Try
          prozess.Close()
        Else
          If _Contents = "RestartForLanguageChange" Then
            Me.ShowMessage(1)
            pgbWait.Visible = False
            Label1.Text = My.Resources.ResLang.EinstellungenUebernommen
            Label2.Text = My.Resources.ResLang.MemoStep6WirdNeuGestartet
          ElseIf _Contents = "Restart" Then
            Me.ShowMessage(1)
            pgbWait.Visible = False
            Label1.Text = My.Resources.ResLang.AenderungenUebernommen
            Label2.Text = My.Resources.ResLang.MemoStep6WirdNeuGestartet
          Else
            Me.ShowMessage(Me.DoUpdate)
          End If
          _lockEnd = False
          Me.Close()
          Application.Exit()
        End If
      End If
    Catch ex As Exception
      ' After an error the timer is restarted, so the attempt repeats until the counter limit ends
      ' the program.
      ErrorLogg.Logg(ex)
      timWait.Enabled = False
      timWait.Stop()
      MessageBox.Show(My.Resources.ResLang.FehlerBeimAktualisieren + System.Environment.NewLine + ex.Message, My.Resources.ResLang.FehlerBeimInstallierenDesUpdates, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, System.Windows.Forms.MessageBoxDefaultButton.Button1)
      _lockEnd = False
      timWait.Enabled = True
      timWait.Start()
    End Try

  End Sub

  ''' <summary>
  ''' Returns 0 for a malformed first entry, -1 after an unexpected error, -3 without write access,
  ''' 2 when a file named setup* was involved, and otherwise 1.
  ''' </summary>
  Private Function DoUpdate() As Integer
    Const RETURN_ERROR As Integer = 0
    Const RETURN_UPDATE_AVAILABLE As Integer = 1
    Const RETURN_UPDATE_AVAILABLE_SETUP As Integer = 2
    Const RETURN_NO_Admin As Integer = -3

    Dim retValue As Integer = RETURN_ERROR

    Try
      timWait.Enabled = False
      timWait.Stop()

      Const ToDelete As String = ".ToDelete"
      ' Each entry holds 0 the target file name (which must contain a dot), 1 the version,
      ' "delete" or "?", 2 an optional subfolder, 3 the downloaded file name and 4 an optional
      ' replacement extension.
      Dim inhalt() As String = Split(_Contents, "#")
      If inhalt.Length = 0 Then
        Return RETURN_ERROR
      End If

      Dim arr() As String = Split(inhalt(0), ";")
      If arr.Length < 4 Then
        Return RETURN_ERROR
      End If

      Dim i As Integer = 0
      Dim updateAvailable As Boolean

      Dim updatedList As String = ""

      updatedList &= "Updated: " & Now.ToLongDateString & " " & Now.ToLongTimeString & Environment.NewLine

      For Each str As String In inhalt
        i += 1

        arr = Split(str, ";")
        If arr.Length >= 4 Then

          Dim path As String = ""
          If arr(2).Trim.Length > 0 Then
            path = arr(2).Trim & "\"
          End If

          Dim setIt As Boolean = False
          Dim setIt2 As Boolean = False
          Dim pathNew As String = ""
          Dim pathRename As String = ""
          Dim pathOld As String = ""

          ' A replacement extension swaps the target's extension; for example App.exe with .config
          ' gives App.config.
          If arr.Length >= 5 AndAlso arr(4).Trim.Length > 0 Then
            Dim destName As String = arr(0).Trim.Substring(0, arr(0).Trim.LastIndexOf("."))
            If Not destName.EndsWith(".") Then
              destName &= "."
            End If
            If arr(4).Trim.StartsWith(".") Then
              arr(4) = arr(4).Trim.TrimStart(".")
            End If
            pathOld = Application.StartupPath & "\" & path & destName & arr(4).Trim

          Else
            pathOld = Application.StartupPath & "\" & path & arr(0).Trim
          End If

          ' True only means the current target file exists, not that a newer version was found.
          updateAvailable = IO.File.Exists(pathOld)

          ' Entries without a download name, or whose download is missing, are skipped.
          If arr(3).Trim.Length > 0 Then
            pathRename = Application.StartupPath & "\" & path & arr(3).Trim
            If Not IO.File.Exists(pathRename) Then
              Continue For
            End If

            Dim destName As String = arr(0).Trim.Substring(0, arr(0).Trim.LastIndexOf("."))
            If destName.EndsWith(".") Then
              destName = destName.TrimEnd(".")
            End If
            ' Backup name: the target's base name, '_', then the download name, so App.exe with
            ' App.exe.new gives App_App.exe.new, and the move adds .ToDelete.
            pathNew = Application.StartupPath & "\" & path & destName.Trim & "_" & arr(3).Trim

            If arr.Length = 1 Then
              setIt2 = True
              setIt = updateAvailable

            ElseIf arr(1).Trim = "delete" Then
              ' "delete" only moves the existing target aside to the backup name; the download is
              ' not installed.
              setIt = updateAvailable

            ElseIf arr(1).Trim = "?" Then
              ' "?" installs the download only when no target exists yet.
              setIt2 = Not updateAvailable

            Else
              If updateAvailable Then
                If arr(1).Trim.Length > 0 Then
                  Dim vInfoOld As FileVersionInfo = FileVersionInfo.GetVersionInfo(pathOld)
                  ' With a version given, the target is replaced only when that version is
                  ' strictly higher than the version in the existing file.
                  setIt2 = GetVersion(arr(1).Trim) > GetVersion(vInfoOld.FileMajorPart & "." & vInfoOld.FileMinorPart & "." & vInfoOld.FileBuildPart & "." & vInfoOld.FilePrivatePart)
                  setIt = setIt2
                Else
                  setIt2 = True
                  setIt = True
                End If
              Else
                ' No existing target: the download is just moved into place.
                setIt2 = True
              End If
            End If

            ' Returning here leaves any files already moved by earlier entries in their new
            ' places.
            If Not GlobalData.HaveWriteAccess(Application.StartupPath & "\" & path) Then
              Return RETURN_NO_Admin
            End If

            If Not IO.File.Exists(pathRename) Then
              Continue For
            End If

            Try
              Try
                ' A download of at most 10000 bytes that looks like HTML, such as a web error
                ' page, is deleted and skipped; errors in this check are ignored.
                If My.Computer.FileSystem.GetFileInfo(pathRename).Length <= 10000 Then

                  Dim str2 As String = ""
                  str2 = IO.File.ReadAllText(pathRename).ToLower
                  If str2.StartsWith("<!") OrElse str2.Contains("<html") OrElse str2.Contains("</head>") OrElse str2.Contains("<body>") Then
                    IO.File.Delete(pathRename)
                    Continue For
                  End If
                End If
              Catch ex As Exception

              End Try

              If IO.File.Exists(pathOld) AndAlso (pathOld.ToLower.EndsWith(".exe") Or pathOld.ToLower.EndsWith(".dll")) Then
                ' Setup executables skip the version comparison and mark the result as code 2.
                If IO.Path.GetFileName(pathOld).ToLower.StartsWith("setup") Then
                  retValue = 2
                Else
                  Dim vInfoOld As FileVersionInfo = FileVersionInfo.GetVersionInfo(pathOld)
                  Dim vInfoNew As FileVersionInfo = FileVersionInfo.GetVersionInfo(pathRename)
                  ' Equal versions still install; only an older download is skipped.
                  If GetVersion(vInfoNew.FileMajorPart & "." & vInfoNew.FileMinorPart & "." & vInfoNew.FileBuildPart & "." & vInfoNew.FilePrivatePart) < GetVersion(vInfoOld.FileMajorPart & "." & vInfoOld.FileMinorPart & "." & vInfoOld.FileBuildPart & "." & vInfoOld.FilePrivatePart) Then
                    Continue For
                  End If
                End If

              End If

              If setIt Then
                ' File.Move throws if a backup with this name already exists, which leads to the
                ' handlers below.
                IO.File.Move(pathOld, pathNew & ToDelete)
                Try
                  GlobalData.AddUsersToFileSecurity(pathNew & ToDelete)
                Catch ex As Exception

                End Try
              End If

              If setIt2 Then
                IO.File.Move(pathRename, pathOld)
                Try
                  GlobalData.AddUsersToFileSecurity(pathOld)
                Catch ex As Exception

                End Try
              End If

            Catch ex As Exception
              ' A failed move is fatal for the whole update, except for a target with this name,
              ' which is only logged before the loop continues.
              If Not pathOld.EndsWith("MS6_Updater.exe") Then
                Throw
              End If
              ErrorLogg.Logg(ex)
            End Try

            ' Logs the installed file name, followed by its backup name when one exists.
            If IO.File.Exists(pathOld) AndAlso (setIt2 Or setIt) Then
              Dim Fil As String = IO.Path.GetFileName(pathOld)
              updatedList &= Fil
              If IO.File.Exists(pathNew & ToDelete) Then
                Dim File2 As String = IO.Path.GetFileName(pathNew & ToDelete)
                updatedList &= " ; " & File2
              End If
              updatedList &= Environment.NewLine
            End If

            If IO.Path.GetFileName(pathOld).ToLower.StartsWith("setup") Then
              retValue = 2
            End If

          End If
        End If
      Next

      Try
        updatedList &= "_____________________________" & Environment.NewLine & Environment.NewLine
        Dim NewPath As String = GlobalData.SHARED_APP_FOLDER
        ' Appends to a running log in the shared folder; a failure here is only logged and does
        ' not change the result.
        System.IO.File.AppendAllText(NewPath & "\UpdateList.txt", updatedList, System.Text.Encoding.Default)
        GlobalData.AddUsersToFileSecurity(NewPath & "\UpdateList.txt")
      Catch ex As Exception
        ErrorLogg.Logg(ex)
      End Try

      pgbWait.Visible = False
      Label1.Text = My.Resources.ResLang.DateienAktualisiert
      Label2.Text = My.Resources.ResLang.MemoStep6WirdNeuGestartet

    Catch ex As Exception
      ErrorLogg.Logg(ex)

      pgbWait.Visible = False
      MessageBox.Show(My.Resources.ResLang.FehlerBeimAktualisieren + System.Environment.NewLine + ex.Message, My.Resources.ResLang.FehlerBeimInstallierenDesUpdates, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, System.Windows.Forms.MessageBoxDefaultButton.Button1)
      Return -1
    End Try

    _lockEnd = False

    If retValue = RETURN_UPDATE_AVAILABLE_SETUP Then
      Return RETURN_UPDATE_AVAILABLE_SETUP
    Else
      Return RETURN_UPDATE_AVAILABLE
    End If

  End Function

  Private Function GetVersion(ByVal Version As String) As Long
    Dim erg() = Split(Version, ".")
    Try
      Return String.Format("{0:00}{1:000}{2:00000}{3:00000}", Int(erg(0)), Int(erg(1)), Int(erg(2)), Int(erg(3)))
    Catch ex As Exception
      ' Fewer than four parts or non-numeric parts give a near-maximum value. An unreadable
      ' version from field 1 therefore counts as newer, and an unreadable existing file makes the
      ' download count as older.
      Return Long.MaxValue - 1
    End Try
  End Function

End Class
