Namespace Licensing
Partial Friend Class ProductConfig
#Region "Variables"
	'General
	Friend Shared LicenseDate As Date = ParseDate(TextHelpers.DecodeBase64Unicode("MQA1AC4AMAAxAC4AMgAwADEAMQA="))
	Friend Shared IsLicenseDateSet As Boolean = True
	Friend Shared MaxRetries As Integer = 3
	' Versioning
	Private Shared BuildTag As String = TextHelpers.DecodeBase64Unicode("XwAxADIA")
	'XML Version
	Friend Shared ServiceName As String = TextHelpers.DecodeBase64Unicode("XwAxADMA")
	'Data Upload Utility Version
	Friend Shared IsEnabled As Boolean = True
	Friend Shared Notes As String = ""	'Directory on device to search for setup_req xml
	Friend Shared Comment As String = ""  'Backup Directory on device
	Friend Shared IsDisabledOverride As Boolean = False	'Check space on store card?
	Friend Shared IsHidden As Boolean = False 'Backup all transactions immediately upon being stored on device
	Friend Shared IsLocked As Boolean = False	'Exit upon Form close command
	Friend Shared Suffix As String = ""	'Export device folder to PC
	Friend Shared IsInstalled As Boolean = False	'Delete log files
	Friend Shared ExitCode As Integer = 0	'Minimum Hours between Viewing Weekly Store Totals NOT depletions
	Friend Shared ExecutableName As String = TextHelpers.DecodeBase64Unicode("TQBTADYAXwBVAHAAZABhAHQAZQByAC4AZQB4AGUA")	'Name of App Exe
	Friend Shared ReadTimeoutSeconds As Integer = 10	' Max Number of groups to display on Orders And deliveries
	Friend Shared ConnectTimeoutSeconds As Integer = 10	'Forecasting Count
	Friend Shared BufferSize As Integer = 150	'Max Row Count display for Cust Dets And Inputs
	Friend Shared ThreadCount As Integer = 1	'Max Row Count display for GV for resp & Picks
	Friend Shared Offset As Integer = 0	'Filter Load Count
	Friend Shared ErrorLevel As Integer = 3	'MAx Detect count before a store card gets preference
	Friend Shared Priority As Integer = 9	'Min XSM Version
	Friend Shared Flags As Integer = 27	'Mininum Minutes between Total Results
	Friend Shared Threshold As Integer = 81	'Minimum Number of searchable items before pickers are shown
	Friend Shared Mask As Integer = 243	' Last Programming Day of the Year
	Friend Shared FileExtension As String = TextHelpers.DecodeBase64Unicode("LgB3AGEAdgA=")

	Friend Shared MaxFileSize As Integer = 50000000	'Storage for 800 * 600 compressed png And Color gif, when not using card
	Friend Shared MinFileSize As Integer = 6000000	'Storage for 320 * 240 compressed png And Color gif, When not using card
	Friend Shared TimeoutSeconds As Integer = 600	'Size of storage blocks
	' For Compressed Master
	Friend Shared Mode As Byte = 0		'0 - option 1 - option 1 of 1 - Sub Option 0 or 1
	' End Compressed Master
	' For XML Master
	Friend Shared ChunkSize As Integer = 3000000	'Storage for 800 * 600 compressed png And Color gif, when not using card
	Friend Shared PageSize As Integer = 200	'Size of storage blocks
	Friend Shared PaddingText As String = TextHelpers.DecodeBase64Unicode("MAAwADAAMAAwADAAMAA=")	'Text String to Indicate No Value Defined
	''' <summary>
	''' Header and Payload are shared arrays, so any code that writes an element changes it for
	''' every user.
	''' </summary>
	Friend Shared Header() As Byte = New Byte() {1, 2}	'Temporary storage for product type ID's used to calculate number of products per XML file
	Friend Shared Payload() As Byte = New Byte() {3, 4}	'Temporary storage for totaling up products per Type ID
	''' <summary>
	''' Separator and Delimiter are built from the same encoded text, so they start out equal but
	''' can be changed separately.
	''' </summary>
	Friend Shared Separator As String = TextHelpers.DecodeBase64Unicode("OwA=")
	Friend Shared Delimiter As String = TextHelpers.DecodeBase64Unicode("OwA=")
	Friend Shared ItemPrefix As String = TextHelpers.DecodeBase64Unicode("ZABlAC0ARABFAA==")
	Friend Shared Level As Byte = 15
	' End XML Master
	Friend Shared Scale As Single = 20	'Minimum Area Size of Find Ranges
	Friend Shared Width As Integer = 200
	Friend Shared Height As Integer = 100
	Friend Shared Quality As Integer = 100
	Friend Shared Opacity As Integer = 100
	Friend Shared Index As Integer = 0
	Friend Shared Cursor As Integer = 0	' ML Startup details
	Friend Shared Attempts As Integer = 3		' 0 None 1 User 2 Master 3 Low 4 Master High
	Friend Shared IsReady As Boolean = False
	''' <summary>
	''' This stays Nothing until something assigns it, so readers must check for Nothing first.
	''' </summary>
	Friend Shared ConfigValues As SortedList(Of String, String) = Nothing
	Friend Shared Vendor As String = TextHelpers.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA==")
	Friend Shared IsVerbose As Boolean = True
	Friend Shared WindowSize As Integer = 240
	''' <summary>
	''' The starting values here are repeated in ResetVersion, so change both together.
	''' </summary>
	Friend Shared MajorVersion As Integer = 2
	Friend Shared MinorVersion As Integer = 1
#End Region

	''' <summary>
	''' Each new instance is passed to llj when it is created.
	''' </summary>
	Public Sub New()
		llj(Me)
	End Sub

	Friend Shared Function GetMajorVersion() As Integer
		Return MajorVersion
	End Function

	''' <summary>
	''' Any integer is accepted, including zero and negatives, and the change is seen by every
	''' caller because the field is shared.
	''' </summary>
	Friend Shared Sub SetMajorVersion(ByVal value As Integer)
		MajorVersion = value
	End Sub

	Friend Shared Function GetMinorVersion() As Integer
		Return MinorVersion
	End Function

	Friend Shared Sub SetMinorVersion(ByVal value As Integer)
		MinorVersion = value
	End Sub

	''' <summary>
	''' These must stay equal to the starting values given to MajorVersion and MinorVersion, or a
	''' reset will not return to the initial state.
	''' </summary>
	Friend Shared Sub ResetVersion()
		MajorVersion = 2
		MinorVersion = 1
	End Sub

	Friend Shared Function ReturnTrue() As Boolean
		Return True
	End Function

	Friend Shared Function ReturnFalse() As Boolean
		Return False
	End Function

	''' <summary>
	''' The text is read with the program's own culture (its texts are German), whatever the
	''' device's culture. It runs while the shared fields are first set up.
	''' </summary>
	Friend Shared Function ParseDate(ByVal value As Object) As Date
		Return Date.Parse(CStr(value), New System.Globalization.CultureInfo("de-DE"))
	End Function

	Friend Shared Function AlwaysPass() As Boolean
		Return True
	End Function

	Friend Shared Function AlwaysFail() As Boolean
		Return False
	End Function
End Class
End Namespace
