' Defines an exception whose constructors pass their message through String.Format under the
' current culture with no arguments, plus a structure pairing two Friend fields.
Imports System.Globalization

Namespace Errors
Public Class AppException
    Inherits Exception
    Friend Sub New()
        MyBase.New(String.Format(CultureInfo.CurrentCulture, "", New Object() {}))
    End Sub
    Friend Sub New(ByVal InnerException As Exception)
        MyBase.New(String.Format(CultureInfo.CurrentCulture, "", New Object() {}), InnerException)
    End Sub
    Friend Sub New(ByVal Message As String)
        ' Braces in Message count as format items, so a placeholder like {0} makes String.Format
        ' throw FormatException.
        MyBase.New(String.Format(CultureInfo.CurrentCulture, Message, New Object() {}))
    End Sub
    Friend Sub New(ByVal Message As String, ByVal InnerException As Exception)
        MyBase.New(String.Format(CultureInfo.CurrentCulture, Message, New Object() {}), InnerException)
    End Sub
End Class
End Namespace

Namespace Core
Public Structure SettingsPair
    Friend Settings As Global.Progress.Phase
    Friend Resource As Global.Settings.LogRecord
End Structure
End Namespace
