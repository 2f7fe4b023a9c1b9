' Defines an exception whose message comes either from the resource string pff or from the caller.
' Either way, the text passes through String.Format under the current culture.
Namespace Errors
Public Class ResourceException
   Inherits System.Exception

   '''=======================================================================
   ''' SUB NEW  [PUBLIC]
   '''=======================================================================
   Sub New()
      MyBase.New( _
         String.Format( _
            Globalization.CultureInfo.CurrentCulture, _
            App.Resources.Strings2.pff _
         ) _
      )
   End Sub

   '''=======================================================================
   ''' SUB NEW  [PUBLIC]
   '''=======================================================================
   Sub New( _
      ByVal Message As String _
   )
      ' Even with no arguments, String.Format still parses braces, so a lone { or } in Message
      ' throws FormatException, and {{ becomes {.
      MyBase.New( _
         String.Format( _
            Globalization.CultureInfo.CurrentCulture, _
            Message _
         ) _
      )
   End Sub
End Class
End Namespace
