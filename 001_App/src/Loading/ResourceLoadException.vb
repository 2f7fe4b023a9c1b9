' Builds resource-load exceptions from culture-formatted Strings2 messages; only the file-name
' constructor is Public, so other assemblies can create just that form.
Imports App.Resources

Namespace Loading
Public Class ResourceLoadException
    Inherits Exception

    Friend Sub New()
        MyClass.New(CType(Nothing, Exception))
    End Sub

    Friend Sub New(ByVal InnerException As Exception)
        MyBase.New(String.Format(System.Globalization.CultureInfo.CurrentCulture, Strings2.ResourceLoadMessage), InnerException)
    End Sub

    Public Sub New(ByVal FileName As String)
        MyBase.New(String.Format(System.Globalization.CultureInfo.CurrentCulture, Strings2.ResourceLoadFileMessage, FileName))
    End Sub

    Friend Sub New(ByVal Message As String, ByVal InnerException As Exception)
        ' Message is itself parsed as a format string, so literal braces must be doubled or
        ' String.Format throws FormatException.
        MyBase.New(String.Format(System.Globalization.CultureInfo.CurrentCulture, Message), InnerException)
    End Sub
End Class
End Namespace
