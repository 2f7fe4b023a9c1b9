' Builds every working-folder path of the application from one base folder. It also offers helpers
' that probe folder write access and file read access, and that grant broad rights on a file.
' GetSpecialFolder picks the base, SHARED_APP_FOLDER appends the product name and
' PATH_VERSION_PREFIX, and each folder property appends a fixed subfolder name to that. Every path
' is recomputed on each read, so it follows USB_MODE and PATH_VERSION_PREFIX as they stand at that
' moment. AddUsersToFileSecurity funnels through AddFileSecurity, which discards any failure.
Imports System.Security.AccessControl
Imports System.IO

Public Class GlobalData
#Region "Member Konstanten"
#End Region

#Region "Member Variablen"
    ''' <summary>
    ''' When True, GetSpecialFolder skips the system folders and roots all paths under the
    ''' executable's folder. It is read on every path access, so it must be set before any path is
    ''' taken, since IniReader fixes its file path on first use.
    ''' </summary>
    Friend Shared USB_MODE As Boolean = False

    ''' <summary>
    ''' Appended straight after the product name with no separator, so with a product name P the
    ''' shared folder ends in \P_13.
    ''' </summary>
    Friend Shared PATH_VERSION_PREFIX As String = "_13"

    Friend Shared DEFAULT_LANGUAGE As String = "de-DE"
#End Region

#Region "Member Properties"
    Friend Shared ReadOnly Property SHARED_APP_FOLDER() As String
        Get
            Return GetSpecialFolder & "\" & Application.ProductName & PATH_VERSION_PREFIX
        End Get
    End Property

    Friend Shared ReadOnly Property DATABASE_PATH() As String
        Get
            Return GlobalData.SHARED_APP_FOLDER & "\Database"
        End Get
    End Property

    Friend Shared ReadOnly Property PPC_TRANSFER As String
        Get
            Return GlobalData.SHARED_APP_FOLDER & "\PPC_Transfer"
        End Get
    End Property

    Friend Shared ReadOnly Property PICTURES As String
        Get
            Return GlobalData.SHARED_APP_FOLDER & "\Pictures"
        End Get
    End Property

    Friend Shared ReadOnly Property IMPORT As String
        Get
            Return GlobalData.SHARED_APP_FOLDER & "\Import"
        End Get
    End Property

    Friend Shared ReadOnly Property EXPORT As String
        Get
            Return GlobalData.SHARED_APP_FOLDER & "\Export"
        End Get
    End Property

    Friend Shared ReadOnly Property BACKUP As String
        Get
            Return GlobalData.SHARED_APP_FOLDER & "\Backup"
        End Get
    End Property

    Friend Shared ReadOnly Property TempDirectory() As String
        Get
            Return GlobalData.SHARED_APP_FOLDER & "\Temp"
        End Get
    End Property

    Friend Shared ReadOnly Property USER_DICT() As String
        Get
            Return GlobalData.SHARED_APP_FOLDER & "\User_Dict"
        End Get
    End Property

    Friend Shared ReadOnly Property GetSpecialFolder As String
        Get
            Dim path As String = ""

            ' In this mode the folder is returned without checking that it exists.
            If USB_MODE Then
                path = Application.StartupPath + "\Arbeitsordner"
                Return path
            End If

            ' The last path segment of CommonApplicationData is cut off and \Dokumente is
            ' appended, so X:\A\B becomes X:\A\Dokumente. The German name is tried before the
            ' English one, and the first folder that exists wins.
            path = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData).Substring(0, Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData).LastIndexOf("\")) & "\Dokumente"

            If Directory.Exists(path) Then Return path

            path = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData).Substring(0, Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData).LastIndexOf("\")) & "\Documents"

            If Directory.Exists(path) Then Return path

            ' Falls back to the parent folder itself when neither documents folder exists.
            path = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData).Substring(0, Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData).LastIndexOf("\"))

            If Directory.Exists(path) Then Return path

            ' Last resort, returned without an existence check.
            path = Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles)

            Return path
        End Get
    End Property
#End Region

#Region "Member Methoden"
    ''' <summary>
    ''' Überprüft, ob schreibrechte auf einen Ordner vorhanden sind
    ''' </summary>
    ''' <param name="folderPath">Ordnerpfad</param>
    ''' <returns>Boolean</returns>
    Friend Shared Function HaveWriteAccess(ByVal folderPath As String) As Boolean
        ' Null, empty or nonexistent folders yield False without touching the disk.
        If String.IsNullOrEmpty(folderPath) Then
            Return False
        End If
        If Not IO.Directory.Exists(folderPath) Then
            Return False
        End If

        ' Access is proven by actually creating and then deleting a fixed-name file in the folder.
        ' Any exception from either step, including the delete, reports False.
        Try
            Const DELETE_ME = "delete.me"
            Dim tempFileName As String = Path.Combine(folderPath, DELETE_ME)

            Using fs As System.IO.FileStream = File.Create(tempFileName)
                ' leer
            End Using

            File.Delete(tempFileName)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Überprüft, ob Leserechte für eine Datei vorliegen
    ''' </summary>
    ''' <param name="fullPath">Dateipfad der Datei</param>
    ''' <returns>Boolean</returns>
    Friend Shared Function HaveReadAccess(ByVal fullPath As String) As Boolean
        If String.IsNullOrEmpty(fullPath) Then
            Return False
        End If
        If Not IO.File.Exists(fullPath) Then
            Return False
        End If

        Try
            ' Opening for read and closing at once is the whole test, and the content is never
            ' read. Any exception, such as a sharing or permission error, yields False.
            Using fs As System.IO.FileStream = File.Open(fullPath, FileMode.Open, FileAccess.Read)
                'leer
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fügt allen Usern FullControl-Rechte für die angegebene Datei hinzu
    ''' </summary>
    ''' <param name="filePath">Zieldatei</param>
    Friend Shared Sub AddUsersToFileSecurity(ByVal filePath As String)
        ' The same FullControl Allow rule is attempted for German and English names of the
        ' all-users and users groups. Each call is independent because AddFileSecurity swallows
        ' its errors, so names that cannot be resolved on this system are passed over while the
        ' others still apply.
        AddFileSecurity(filePath, "Jeder", FileSystemRights.FullControl, AccessControlType.Allow)
        AddFileSecurity(filePath, "Users", FileSystemRights.FullControl, AccessControlType.Allow)
        AddFileSecurity(filePath, "Benutzer", FileSystemRights.FullControl, AccessControlType.Allow)
        AddFileSecurity(filePath, "Everyone", FileSystemRights.FullControl, AccessControlType.Allow)
    End Sub

    Private Shared Sub AddFileSecurity(ByVal fileName As String, ByVal account As String, _
      ByVal rights As FileSystemRights, ByVal controlType As AccessControlType)
        ' Reads the current access list, adds one rule and writes the whole list back. If the
        ' account name cannot be resolved or the rights are lacking, the exception is caught here
        ' and the file keeps its previous settings.
        Try
            ' Get a FileSecurity object that represents the 
            ' current security settings.
            Dim fSecurity As FileSecurity = File.GetAccessControl(fileName)

            ' Add the FileSystemAccessRule to the security settings.
            fSecurity.AddAccessRule(New FileSystemAccessRule(account, rights, controlType))

            ' Set the new access settings.
            File.SetAccessControl(fileName, fSecurity)

            Return

        Catch Ex As Exception
        End Try
    End Sub
#End Region
End Class
